/*
 * Shows a FalseCondition as a fixed "False" label; there is no value to edit, so both update
 * methods do nothing.
 */
using Velnelia.IO.FileManipulation;
using System.Windows.Forms;
using FileArrangement.Plugins;

namespace FileArrangement.App
{
    public class FalseConditionController : AutoAdjustedController<FalseCondition>
    {
        public FalseConditionController(object target)
            : base(target)
        {
        }

        public override void UpdateToTarget()
        {
        }

        public override void UpdateToControl()
        {
        }

        protected override void SetUpContentControls()
        {
            Label label = new Label() { Text = "False"};
            this.AddContent(label);
        }
    }

}
