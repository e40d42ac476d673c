/*
 * Controller for Or conditions; it only sets the title its base class shows.
 */
namespace FileArrangement.App
{
    public class OrConditionController : ComplexConditionController
    {
        public OrConditionController(object target, FormHelper formHelper)
            : base(target, formHelper)
        {
            this.TitleText = "Or";
        }
    }
}
