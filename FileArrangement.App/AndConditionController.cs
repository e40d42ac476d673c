/*
 * Controller for And conditions; it only sets the title its base class shows.
 */
namespace FileArrangement.App
{
    public class AndConditionController : ComplexConditionController
    {
        public AndConditionController(object target, FormHelper formHelper)
            : base(target, formHelper)
        {
            this.TitleText = "And";
        }
    }
}
