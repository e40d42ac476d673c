/*
 * Dialog that lists TypeInformation items for the user to pick one or more of them.
 * SetTypeInformations fills the list, SelectionMode controls single or multiple choice, and OK
 * copies the selected items into Result before closing with DialogResult.OK. Cancel leaves Result
 * as it was.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using Velnelia.Windows.Forms;

namespace FileArrangement.App
{
    /// <summary>
    /// 条件や効果の種類を一覧から選ぶ。OK で選んだ項目が Result に入る。
    /// </summary>
    public class TypeInformationSelectForm : Form
    {
        private readonly ListBox TypeInformationsListBox = new ListBox() { Dock = DockStyle.Fill, IntegralHeight = false };
        private readonly OKCancelPanel OKCancelPanel1 = new OKCancelPanel() { Dock = DockStyle.Bottom };

        public TypeInformationSelectForm()
        {
            this.ClientSize = new System.Drawing.Size(400, 360);
            this.StartPosition = FormStartPosition.CenterParent;
            // The Fill list box is added before the Bottom panel so the button panel docks first
            // and the list fills the rest.
            this.Controls.Add(this.TypeInformationsListBox);
            this.Controls.Add(this.OKCancelPanel1);
            // Starts empty so callers can read Result even when the user cancels.
            this.Result = new List<TypeInformation>();

            this.OKCancelPanel1.OKButton.Text = "OK(&O)";
            this.OKCancelPanel1.OKButton.Click += new EventHandler(this.okCancelPanel1_OKButton_Click);
            this.OKCancelPanel1.CancelButton.Text = "Cancel(&C)";
            this.OKCancelPanel1.CancelButton.Click += new EventHandler(this.okCancelPanel1_CancelButton_Click);
        }

        /// <summary>
        /// Set to MultiExtended or MultiSimple to let the user return several types in Result.
        /// </summary>
        public SelectionMode SelectionMode
        {
            get { return this.TypeInformationsListBox.SelectionMode; }
            set { this.TypeInformationsListBox.SelectionMode = value; }
        }

        public List<TypeInformation> Result { get; private set; }

        /// <summary>
        /// Replaces the whole list; the items are shown by their ToString text.
        /// </summary>
        public void SetTypeInformations(List<TypeInformation> typeInformations)
        {
            this.TypeInformationsListBox.Items.Clear();
            this.TypeInformationsListBox.Items.AddRange(typeInformations.ToArray());
        }

        private void okCancelPanel1_OKButton_Click(object sender, EventArgs e)
        {
            // The same list object is cleared and refilled, so a reference to Result held earlier
            // sees the new choice too.
            this.Result.Clear();
            // SelectedItems is in list order, so Result keeps the order of the shown list, not the
            // order of clicking.
            foreach (TypeInformation typeInformation in this.TypeInformationsListBox.SelectedItems)
            {
                this.Result.Add(typeInformation);
            }
            this.DialogResult = DialogResult.OK;
        }

        private void okCancelPanel1_CancelButton_Click(object sender, EventArgs e)
        {
            this.DialogResult = DialogResult.Cancel;
        }
    }
}
