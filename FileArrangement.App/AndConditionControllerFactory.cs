/*
 * Factories that match And conditions in the controller-factory chain and build their controllers.
 * Each controller gets the same FormHelper, whose factory chain and clipboard are what nested
 * editors elsewhere use.
 */
using Velnelia.Windows.Forms.AutoGeneration;
using Velnelia.IO.FileManipulation;

namespace FileArrangement.App
{
    public abstract class ComplexConditionControllerFactory : ControllerFactory
    {

        /// <summary>
        /// Handed unchanged to every controller this factory creates.
        /// </summary>
        public FormHelper FormHelper { get; private set; }

        protected ComplexConditionControllerFactory(FormHelper formHelper)
        {
            this.FormHelper = formHelper;
        }
    }

    public class AndConditionControllerFactory : ComplexConditionControllerFactory
    {

        public AndConditionControllerFactory(FormHelper formHelper)
            : base(formHelper)
        {

        }

        /// <summary>
        /// Matches only AndCondition instances, including any subclasses of it.
        /// </summary>
        protected override bool IsTarget(object target)
        {
            return (target is AndCondition);
        }

        protected override Controller DoCreate(object target)
        {
            return new AndConditionController(target, this.FormHelper);
        }
    }
}
