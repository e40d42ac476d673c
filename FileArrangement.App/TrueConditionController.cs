/*
 * Editor for a condition with no settings; it only shows a True label.
 */
using Velnelia.IO.FileManipulation;
using Velnelia.Windows.Forms.AutoGeneration;
using System.Windows.Forms;
using Velnelia.Windows.Forms;
using FileArrangement.Plugins;

namespace FileArrangement.App
{
    public class TrueConditionController : AutoAdjustedController<TrueCondition>
    {
        public TrueConditionController(object target)
            : base(target)
        {
        }

        /// <summary>
        /// Empty, because there is no value to copy in either direction.
        /// </summary>
        public override void UpdateToTarget()
        {
        }

        public override void UpdateToControl()
        {
        }

        protected override void SetUpContentControls()
        {
            // The label keeps its default size, while the other editors' labels are set to
            // AutoSize.
            Label label = new Label() { Text = "True"};
            this.AddContent(label);
        }
    }

}
