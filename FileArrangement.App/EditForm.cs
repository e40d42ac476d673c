/*
 * Dialog that edits several objects at once: SetTarget asks the FormHelper's Factory for one
 * controller per object and stacks their controls in a scrolling panel. OK first checks every
 * controller and only if all are valid writes each one back to its target, then closes with
 * DialogResult.OK; Cancel closes with DialogResult.Cancel without calling UpdateToTarget.
 * FormHelper must be set before SetTarget.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using Velnelia.Windows.Forms;
using Velnelia.Windows.Forms.AutoGeneration;

namespace FileArrangement.App
{
    /// <summary>
    /// 対象ごとに FormHelper.Factory のコントローラを並べて編集する。OK で全ての対象に書き戻す。
    /// </summary>
    public class EditForm : Form
    {
        private readonly List<Controller> Controllers = new List<Controller>();
        private readonly FlowLayoutPanel ControllersPanel = new FlowLayoutPanel() { Dock = DockStyle.Fill, FlowDirection = FlowDirection.TopDown, WrapContents = false, AutoScroll = true };
        private readonly OKCancelPanel OKCancelPanel1 = new OKCancelPanel() { Dock = DockStyle.Bottom };

        public EditForm()
        {
            this.ClientSize = new System.Drawing.Size(600, 500);
            this.StartPosition = FormStartPosition.CenterParent;
            // The Fill panel is added before the Bottom panel, so the OK/Cancel panel is docked
            // first and the list takes only the remaining space.
            this.Controls.Add(this.ControllersPanel);
            this.Controls.Add(this.OKCancelPanel1);

            this.OKCancelPanel1.OKButton.Text = "OK(&O)";
            this.OKCancelPanel1.OKButton.Click += new EventHandler(this.okCancelPanel1_OKButton_Click);
            this.OKCancelPanel1.CancelButton.Text = "Cancel(&C)";
            this.OKCancelPanel1.CancelButton.Click += new EventHandler(this.okCancelPanel1_CancelButton_Click);
        }

        public FormHelper FormHelper { get; set; }

        /// <summary>
        /// Appends to any controllers already added; reading controller.Control builds each control
        /// and fills it from its target.
        /// </summary>
        public void SetTarget<T>(IEnumerable<T> targets)
        {
            foreach (T target in targets)
            {
                Controller controller = this.FormHelper.Factory.Create(target);
                this.Controllers.Add(controller);
                this.ControllersPanel.Controls.Add(controller.Control);
            }
        }

        private void okCancelPanel1_OKButton_Click(object sender, EventArgs e)
        {
            // Validation runs over all controllers before any write, so one invalid value leaves
            // every target unchanged.
            if (!this.Controllers.TrueForAll(controller => controller.IsValidControlValues()))
            {
                MessageBox.Show("無効な値が含まれています。");
                return;
            }
            foreach (Controller controller in this.Controllers)
            {
                controller.UpdateToTarget();
            }
            // Setting DialogResult closes a form shown with ShowDialog.
            this.DialogResult = DialogResult.OK;
        }

        private void okCancelPanel1_CancelButton_Click(object sender, EventArgs e)
        {
            this.DialogResult = DialogResult.Cancel;
        }
    }
}
