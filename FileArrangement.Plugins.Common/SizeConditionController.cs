/*
 * Edits a SizeCondition with a number box, a unit label and a two-item combo box placed side by
 * side in a panel. SetUpContentControls builds them; UpdateToControl copies the limit and
 * direction in, and UpdateToTarget copies them back.
 */
using System;
using System.Windows.Forms;
using Velnelia.IO.FileManipulation;

namespace FileArrangement.Plugins.Common
{
    public class SizeConditionController : AutoAdjustedController<SizeCondition>
    {
        private NumericUpDown BaseValueNumericUpDown;
        private ComboBox OrAboveComboBox;

        public SizeConditionController(object target)
            : base(target) { }

        public override void UpdateToTarget()
        {
            // The box allows 0 to 10,000,000, so the conversion stays within int.
            CastedTarget.BaseValue = Convert.ToInt32(BaseValueNumericUpDown.Value);

            // Index 0 is the first item added and means OrAbove; any other index stores false,
            // including -1 when nothing is selected.
            if (OrAboveComboBox.SelectedIndex == 0) CastedTarget.OrAbove = true;
            else CastedTarget.OrAbove = false;
        }

        public override void UpdateToControl()
        {
            // A stored value outside the box's 0 to 10,000,000 range makes this assignment throw.
            BaseValueNumericUpDown.Value = CastedTarget.BaseValue;

            if (CastedTarget.OrAbove) OrAboveComboBox.SelectedIndex = 0;
            else OrAboveComboBox.SelectedIndex = 1;
        }

        protected override void SetUpContentControls()
        {
            var title = new Label { Text = "サイズ", AutoSize = true };

            var panel = new Panel { AutoSize = true };

            BaseValueNumericUpDown = new NumericUpDown { ThousandsSeparator = true, Minimum = 0, Maximum = 10000000, Width = 80 };

            // The label and the combo box are positioned from the number box's right edge, so the
            // three controls read as one line.
            var label = new Label { Text = "KB", Width = 20, Left = BaseValueNumericUpDown.Right + 5, Top = BaseValueNumericUpDown.Top + 3 };

            OrAboveComboBox = new ComboBox { AutoSize = true, DropDownStyle = ComboBoxStyle.DropDownList, Width = 50 };
            OrAboveComboBox.Items.AddRange(new object[] { "以上", "以下" });

            OrAboveComboBox.Left = label.Right + 5;

            AddContent(title);
            AddContent(panel);
            panel.Controls.Add(BaseValueNumericUpDown);
            panel.Controls.Add(label);
            panel.Controls.Add(OrAboveComboBox);
        }
    }
}
