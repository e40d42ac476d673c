/*
 * Factory that matches Or conditions in the controller chain and passes its FormHelper to each
 * controller.
 */
using Velnelia.IO.FileManipulation;
using Velnelia.Windows.Forms.AutoGeneration;

namespace FileArrangement.App
{
    public class OrConditionControllerFactory : ComplexConditionControllerFactory
    {
        public OrConditionControllerFactory(FormHelper formHelper)
            : base(formHelper)
        {

        }
        /// <summary>
        /// Matches only OrCondition instances, including any subclasses.
        /// </summary>
        protected override bool IsTarget(object target)
        {
            return (target is OrCondition);
        }

        protected override Controller DoCreate(object target)
        {
            return new OrConditionController(target, this.FormHelper);
        }
    }
}
