/*
 * Edits a RegExMacroEffect's pattern, case option and name-only option, and feeds the shared
 * pattern history that RegExMacroEffectControllerHelper persists. SetUpContentControls creates the
 * controls and fills the combo box's list from that history. UpdateToControl and UpdateToTarget
 * copy values between the controls and the effect, and UpdateToTarget also records a new non-empty
 * pattern in the history.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using Velnelia.IO;
using Velnelia.Windows.Forms;
using Velnelia.IO.FileManipulation;

namespace FileArrangement.Plugins.Common
{
    public class RegExMacroEffectController : AutoAdjustedController<RegExMacroEffect>
    {
        public RegExMacroEffectController(object target)
            : base(target) { }

        private LabeledComboBox PatternLabeledComboBox { get; set; }


        private CheckBox IgnoreCaseCheckBox { get; set; }

        private CheckBox OnlyNameMatchingCheckBox { get; set; }

        public override void UpdateToControl()
        {
            PatternLabeledComboBox.ComboBox.Text = CastedTarget.Pattern;
            IgnoreCaseCheckBox.Checked = CastedTarget.IgnoreCase;
            OnlyNameMatchingCheckBox.Checked = CastedTarget.OnlyNameMatching;
        }

        public override void UpdateToTarget()
        {
            CastedTarget.Pattern = PatternLabeledComboBox.ComboBox.Text;
            CastedTarget.IgnoreCase = IgnoreCaseCheckBox.Checked;

            CastedTarget.OnlyNameMatching = OnlyNameMatchingCheckBox.Checked;

            // New patterns go to the front and repeats are skipped, so the list runs newest first
            // without duplicates. The helper's Load relies on that order when it keeps only the
            // first 50.
            if (CastedTarget.Pattern != string.Empty
                && !RegExMacroEffectControllerHelper.History.Contains(CastedTarget.Pattern))
            {
                RegExMacroEffectControllerHelper.History.Insert(0, CastedTarget.Pattern);
            }
        }

        protected override void SetUpContentControls()
        {
            var title = new Label { Text = "正規表現マクロ", AutoSize = true };
            PatternLabeledComboBox = new LabeledComboBox { TitleText = "パターン" };

            // The initial text and check states are taken from the effect here as well as in
            // UpdateToControl.
            PatternLabeledComboBox.ComboBox.Text = CastedTarget.Pattern;
            PatternLabeledComboBox.Width = 400;
            PatternLabeledComboBox.ComboBox.AutoCompleteMode = AutoCompleteMode.None;
            PatternLabeledComboBox.ComboBox.AutoCompleteSource = AutoCompleteSource.ListItems;

            // The list is read only once, here, so patterns added later appear only when the
            // controls are built again.
            PatternLabeledComboBox.ComboBox.Items.AddRange(RegExMacroEffectControllerHelper.History.ToArray());

            IgnoreCaseCheckBox = new CheckBox { Text = "大文字と小文字の違いを無視する", AutoSize = true, Checked = CastedTarget.IgnoreCase };
            OnlyNameMatchingCheckBox = new CheckBox { Text = "名前のみを対象とする", AutoSize = true, Checked = CastedTarget.OnlyNameMatching };

            AddContent(title);
            AddContent(PatternLabeledComboBox);
            AddContent(IgnoreCaseCheckBox);
            AddContent(OnlyNameMatchingCheckBox);
        }
    }
}
