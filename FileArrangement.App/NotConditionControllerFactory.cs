/*
 * Link in the controller factory chain that accepts only NotCondition targets and builds a
 * NotConditionController for them, handing over the FormHelper held by the base factory.
 */
using Velnelia.IO.FileManipulation;
using Velnelia.Windows.Forms.AutoGeneration;

namespace FileArrangement.App
{
    public class NotConditionControllerFactory : ComplexConditionControllerFactory
    {
        public NotConditionControllerFactory(FormHelper formHelper)
            : base(formHelper)
        {

        }

        protected override bool IsTarget(object target)
        {
            return (target is NotCondition);
        }

        protected override Controller DoCreate(object target)
        {
            return new NotConditionController(target, this.FormHelper);
        }
    }
}
