/*
 * Edits a SameFileNameWorkEffect through two group boxes of radio buttons and one check box.
 * SetUpContentControls must run first to create them. UpdateToControl checks the button that
 * matches each enum value and copies the check box, and UpdateToTarget maps the buttons back.
 */
using System.Windows.Forms;

namespace FileArrangement.Plugins.Common
{
    public class SameFileNameWorkEffectController : AutoAdjustedController<SameFileNameWorkEffect>
    {
        public SameFileNameWorkEffectController(object target)
            : base(target) { }
        private GroupBox UnWantedFileManipulationGroupBox { get; set; }
        private GroupBox WantedFileManipulationGroupBox { get; set; }
        private CheckBox HasCheckedLastWriteTimeCheckBox { get; set; }
        private RadioButton CancelRadioButton { get; set; }
        private RadioButton DeleteSourceRadioButton { get; set; }
        private RadioButton NoneRadioButton { get; set; }
        private RadioButton ReNameRadioButton { get; set; }

        public override void UpdateToTarget()
        {
            // Only the None button is tested, so ReName is stored whenever None is unchecked,
            // including when neither button is checked.
            if (NoneRadioButton.Checked) CastedTarget.WantedFileManipulation = WantedFileManipulation.None;
            else CastedTarget.WantedFileManipulation = WantedFileManipulation.ReName;

            // Likewise, DeleteSource is stored whenever Cancel is unchecked.
            if (CancelRadioButton.Checked) CastedTarget.UnWantedFileManipulation = UnWantedFileManipulation.Cancel;
            else CastedTarget.UnWantedFileManipulation = UnWantedFileManipulation.DeleteSource;

            CastedTarget.HasCheckedLastWriteTime = HasCheckedLastWriteTimeCheckBox.Checked;
        }

        public override void UpdateToControl()
        {
            // An enum value outside the listed members leaves both buttons as they were.
            switch (CastedTarget.WantedFileManipulation)
            {
                case WantedFileManipulation.None:
                    NoneRadioButton.Checked = true;
                    break;
                case WantedFileManipulation.ReName:
                    ReNameRadioButton.Checked = true;
                    break;
            }
            switch (CastedTarget.UnWantedFileManipulation)
            {
                case UnWantedFileManipulation.DeleteSource:
                    DeleteSourceRadioButton.Checked = true;
                    break;
                case UnWantedFileManipulation.Cancel:
                    CancelRadioButton.Checked = true;
                    break;
            }

            HasCheckedLastWriteTimeCheckBox.Checked = CastedTarget.HasCheckedLastWriteTime;
        }

        protected override void SetUpContentControls()
        {
            var title = new Label { Text = "同名ファイルの処理", AutoSize = true };

            // Each pair sits in its own group box, so the buttons exclude each other only within
            // their pair and one choice from each pair can be checked at once.
            WantedFileManipulationGroupBox = new GroupBox { Text = "必要と判断したファイルの処理", AutoSize = true };
            UnWantedFileManipulationGroupBox = new GroupBox { Text = "不要と判断したファイルの処理", AutoSize = true };

            // Locations are relative to each group box, so the same coordinates in both boxes do
            // not overlap.
            NoneRadioButton = new RadioButton { Text = "上書き", Location = new System.Drawing.Point(20, 20) };
            ReNameRadioButton = new RadioButton { Text = "リネーム", Location = new System.Drawing.Point(150, 20) };
            CancelRadioButton = new RadioButton { Text = "キャンセル", Location = new System.Drawing.Point(20, 20) };
            DeleteSourceRadioButton = new RadioButton { Text = "削除", AutoSize = true, Location = new System.Drawing.Point(150, 20) };

            // The check box feeds HasCheckedLastWriteTime, which lets the effect judge files by
            // last write time before comparing their contents.
            HasCheckedLastWriteTimeCheckBox = new CheckBox { Text = "バイナリが違い、かつ最終更新日時が新しいファイルのみ必要と判断する", AutoSize = true };

            UnWantedFileManipulationGroupBox.Controls.Add(CancelRadioButton);
            UnWantedFileManipulationGroupBox.Controls.Add(DeleteSourceRadioButton);

            WantedFileManipulationGroupBox.Controls.Add(NoneRadioButton);
            WantedFileManipulationGroupBox.Controls.Add(ReNameRadioButton);

            AddContent(title);
            AddContent(WantedFileManipulationGroupBox);
            AddContent(UnWantedFileManipulationGroupBox);
            AddContent(HasCheckedLastWriteTimeCheckBox);
        }
    }
}
