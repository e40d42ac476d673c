/*
 * Modal dialog for editing one condition. The condition's editor controller comes from the
 * FormHelper factory chain and is docked into ConditionPanel. The toolbar can swap in a newly
 * chosen condition type, copy the edited condition to the shared clipboard, or replace it with a
 * clone of the clipboard value. FormHelper must be assigned before SetCondition or any toolbar
 * use, because each of them reads it.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using Velnelia.Windows.Forms;
using Velnelia.IO.FileManipulation;
using Velnelia.Windows.Forms.AutoGeneration;

namespace FileArrangement.App
{
    public partial class ConditionEditForm : Form 
    {
        public ConditionEditForm()
        {
            InitializeComponent();
            this.WindowState = FormWindowState.Maximized;
        }

        public HostHelper HostHelper { get; set; }
        public FormHelper FormHelper { get; set; }
        private Controller ConditionController { get; set; }
        public ICondition Result { get; private set; }

        private void ChangeCondition()
        {
            ICondition condition = this.FormHelper.ShowSelectConditionForm();

            // A null selection means the dialog was cancelled or not exactly one type was chosen,
            // so the current editor stays.
            if (condition == null)
            {
                return;
            }

            SetCondition(condition);
        }

        public void SetCondition(ICondition condition)
        {
            // Controls.Clear only detaches the old editor, so its control is disposed explicitly
            // before the new controller replaces it.
            if (ConditionController != null)
            {
                ConditionPanel.Controls.Clear();
                ConditionController.Control.Dispose();
            }

            this.ConditionController = this.FormHelper.Factory.Create(condition);

            Control c = this.ConditionController.Control;
            // Fill docking makes the editor follow ConditionPanel, which itself fills its table
            // cell once Load has run.
            c.Dock = DockStyle.Fill;
            ConditionPanel.Controls.Add(this.ConditionController.Control);
        }

        private void okCancelPanel1_OKButton_Click(object sender, EventArgs e)
        {
            if (this.ConditionController != null)
            {
                // Invalid input keeps the dialog open; valid input is first written into the
                // controller's target, so Result carries the edited values.
                if (! this.ConditionController.IsValidControlValues())
                {
                    MessageBox.Show("無効な値が含まれています。");
                    return;
                }

                this.ConditionController.UpdateToTarget();
                this.Result = (ICondition)this.ConditionController.Target;
            }

            // With no controller loaded, OK still closes the dialog, but Result stays null.
            this.DialogResult = DialogResult.OK;
            return;
        }

        private void okCancelPanel1_CancelButton_Click(object sender, EventArgs e)
        {
            this.DialogResult = DialogResult.Cancel;
        }

        private void ConditionEditForm_Load(object sender, EventArgs e)
        {
            // Docking is set here and replaces the fixed locations and sizes from the designer
            // code.
            this.RootTableLayoutPanel.Dock = DockStyle.Fill;
            this.ConditionPanel.Dock = DockStyle.Fill;
            this.okCancelPanel1.Dock = DockStyle.Fill;
            this.ChangeConditionToolStripButton.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText;
            this.CopyToolStripButton.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText;
            this.PasteChangeToolStripButton.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText;
            this.SetUpIcons();
        }

        private void SetUpIcons()
        {
            this.ChangeConditionToolStripButton.Image = Properties.Resources.note_l_b.ToBitmap();
            this.CopyToolStripButton.Image = Properties.Resources.copy_b.ToBitmap();
            this.PasteChangeToolStripButton.Image = Properties.Resources.paste_bl_1_b.ToBitmap();
        }

        private void ChangeConditionToolStripButton_Click(object sender, EventArgs e)
        {
            ChangeCondition();
        }

        private void CopyToolStripButton_Click(object sender, EventArgs e)
        {
            if (this.ConditionController != null)
            {
                if (! this.ConditionController.IsValidControlValues())
                {
                    MessageBox.Show("無効な値が含まれています。");
                    return;
                }

                this.ConditionController.UpdateToTarget();
                // Stores the controller's own target, not a clone; paste makes the clone when it
                // takes the value out.
                this.FormHelper.ClipBoard.Value = this.ConditionController.Target;
            }
        }

        private void PasteChangeToolStripButton_Click(object sender, EventArgs e)
        {
            // The clipboard getter never returns null, so this type test alone decides whether
            // anything is pasted; SetCondition gets a clone rather than the stored object.
            if (this.FormHelper.ClipBoard.Value is ICondition)
            {
                ICondition c = (ICondition)this.FormHelper.ClipBoard.Value;
                SetCondition(c.Clone());
            }
        }
    }
}
