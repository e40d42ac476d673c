/*
 * Edits the Format of a DateTimeMacroEffect through one labeled text box. SetUpContentControls
 * builds the box; UpdateToControl fills it from the effect and UpdateToTarget writes it back, so
 * the box must exist before either update runs.
 */
using System.Windows.Forms;
using Velnelia.IO.FileManipulation;
using Velnelia.Windows.Forms;

namespace FileArrangement.Plugins.Common
{
    public class DateTimeMacroEffectController : AutoAdjustedController<DateTimeMacroEffect>
	{
        private LabeledTextBox FormatLabeledTextBox;

		public DateTimeMacroEffectController(object target)
            : base(target) { }

        public override void UpdateToTarget()
        {
            // An empty box stores an empty string, which the getter does not swap for the default
            // pattern.
            CastedTarget.Format = FormatLabeledTextBox.TextBox.Text;
        }

        public override void UpdateToControl()
        {
            FormatLabeledTextBox.TextBox.Text = CastedTarget.Format;
        }

        protected override void SetUpContentControls()
        {
            var title = new Label { Text = "日時のマクロ", AutoSize = true };
            FormatLabeledTextBox = new LabeledTextBox { TitleText = "フォーマット", Width = 300 };

            AddContent(title);
            AddContent(FormatLabeledTextBox);
        }
    }
}
