/*
 * Shared editor for text-match conditions. It builds a title, a pattern combo box and two option
 * check boxes, and copies Pattern, IgnoreCase and OnlyNameMatching between them and the target in
 * both directions. Storing pattern history is left to subclasses, which are called after each
 * copy.
 */
using Velnelia.IO.FileManipulation;
using Velnelia.Windows.Forms.AutoGeneration;
using Velnelia.Windows.Forms;
using System.Windows.Forms;

namespace FileArrangement.App
{
    public abstract class TextConditionController : FileArrangement.Plugins.AutoAdjustedController<TextCondition>
    {
        private CheckBox IgnoreCaseCheckBox { get; set; }
        private CheckBox OnlyNameMatchingCheckBox { get; set; }
        private string TitleTextStore = string.Empty;

        protected TextConditionController(object target)
            : base(target)
        {
        }

        /// <summary>
        /// Read only when SetUpContentControls builds the title label, so changing it later does
        /// not update the label.
        /// </summary>
        protected string TitleText
        {
            get { return TitleTextStore; }
            set { TitleTextStore = value; }
        }

        protected LabeledComboBox PatternLabeledComboBox { get; set; }

        public override void UpdateToControl()
        {
            PatternLabeledComboBox.ComboBox.Text = CastedTarget.Pattern;
            IgnoreCaseCheckBox.Checked = CastedTarget.IgnoreCase;
            OnlyNameMatchingCheckBox.Checked = CastedTarget.OnlyNameMatching;
            // History is reloaded after the fields are filled, so the drop-down list includes
            // patterns saved since the last load.
            LoadPatternHistory();
        }

        public override void UpdateToTarget()
        {
            CastedTarget.Pattern = PatternLabeledComboBox.ComboBox.Text;
            CastedTarget.IgnoreCase = IgnoreCaseCheckBox.Checked;
            CastedTarget.OnlyNameMatching = OnlyNameMatchingCheckBox.Checked;
            // Saving happens only here, so a pattern enters history only when the values are
            // committed to the target.
            SavePatternHistory();
        }

        protected override void SetUpContentControls()
        {
            Label titleLabel = new Label() { Text = TitleText, AutoSize = true };

            this.PatternLabeledComboBox = new LabeledComboBox() { TitleText = "パターン" };
            this.PatternLabeledComboBox.ComboBox.Text = CastedTarget.Pattern;
            this.PatternLabeledComboBox.Width = 400;
            this.PatternLabeledComboBox.ComboBox.AutoCompleteMode = AutoCompleteMode.None;
            this.PatternLabeledComboBox.ComboBox.AutoCompleteSource = AutoCompleteSource.ListItems;

            // Initial states come from the target, so the controls match it even before
            // UpdateToControl is called.
            this.IgnoreCaseCheckBox = new CheckBox() { Text = "大文字と小文字の違いを無視する", AutoSize = true, Checked = CastedTarget.IgnoreCase };

            OnlyNameMatchingCheckBox = new CheckBox() { Text = "名前のみを対象とする", AutoSize = true, Checked = CastedTarget.OnlyNameMatching };

            AddContent(titleLabel);
            AddContent(PatternLabeledComboBox);
            AddContent(IgnoreCaseCheckBox);
            AddContent(OnlyNameMatchingCheckBox);
        }

        protected abstract void SavePatternHistory();
        protected abstract void LoadPatternHistory();
    }
}
