// Stand-in for the outside library AtMarkIT.Windows.Forms, which no package registry serves.
// A modeless progress window: a main and a sub message, a progress bar with its message, and
// an abort button that sets IsAborting and the DialogResult Abort.
using System;
using System.Drawing;
using System.Windows.Forms;

namespace AtMarkIT.Windows.Forms
{
    public class WaitDialog : Form
    {
        private readonly Label MainLabel = new Label { AutoSize = true, Location = new Point(12, 12) };
        private readonly Label SubLabel = new Label { AutoSize = true, Location = new Point(12, 36) };
        private readonly ProgressBar Progress = new ProgressBar { Location = new Point(12, 60), Size = new Size(360, 20) };
        private readonly Label ProgressLabel = new Label { AutoSize = true, Location = new Point(12, 86) };
        private readonly Button AbortButton = new Button { Text = "中止", Location = new Point(297, 110) };

        public WaitDialog()
        {
            ClientSize = new Size(384, 145);
            FormBorderStyle = FormBorderStyle.FixedDialog;
            ControlBox = false;
            ShowInTaskbar = false;
            StartPosition = FormStartPosition.CenterParent;
            Controls.AddRange(new Control[] { MainLabel, SubLabel, Progress, ProgressLabel, AbortButton });
            AbortButton.Click += AbortButton_Click;
        }

        public bool IsAborting { get; private set; }

        public string MainMsg { get { return MainLabel.Text; } set { MainLabel.Text = value; } }
        public string SubMsg { get { return SubLabel.Text; } set { SubLabel.Text = value; } }
        public string ProgressMsg { get { return ProgressLabel.Text; } set { ProgressLabel.Text = value; } }
        public int ProgressMin { get { return Progress.Minimum; } set { Progress.Minimum = value; } }
        public int ProgressMax { get { return Progress.Maximum; } set { Progress.Maximum = value; } }
        public int ProgressStep { get { return Progress.Step; } set { Progress.Step = value; } }
        public int ProgressValue { get { return Progress.Value; } set { Progress.Value = value; } }

        public void PerformStep()
        {
            Progress.PerformStep();
        }

        private void AbortButton_Click(object sender, EventArgs e)
        {
            IsAborting = true;
            DialogResult = DialogResult.Abort;
        }
    }
}
