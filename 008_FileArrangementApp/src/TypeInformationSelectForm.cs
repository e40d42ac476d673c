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
        private readonly Label DescriptionLabel = new Label() { Dock = DockStyle.Bottom, Height = 36 };
        private readonly OKCancelPanel OKCancelPanel1 = new OKCancelPanel() { Dock = DockStyle.Bottom };

        public TypeInformationSelectForm()
        {
            this.ClientSize = new System.Drawing.Size(400, 360);
            this.StartPosition = FormStartPosition.CenterParent;
            this.Controls.Add(this.TypeInformationsListBox);
            this.Controls.Add(this.DescriptionLabel);
            this.Controls.Add(this.OKCancelPanel1);
            this.Result = new List<TypeInformation>();

            this.OKCancelPanel1.OKButton.Click += delegate { this.Accept(); };
            this.OKCancelPanel1.CancelButton.Click += delegate { this.DialogResult = DialogResult.Cancel; };
            this.TypeInformationsListBox.DoubleClick += delegate { this.Accept(); };
            this.TypeInformationsListBox.SelectedIndexChanged += delegate
            {
                TypeInformation selected = this.TypeInformationsListBox.SelectedItem as TypeInformation;
                this.DescriptionLabel.Text = selected == null ? string.Empty : selected.Description;
            };
        }

        public SelectionMode SelectionMode
        {
            get { return this.TypeInformationsListBox.SelectionMode; }
            set { this.TypeInformationsListBox.SelectionMode = value; }
        }

        public List<TypeInformation> Result { get; private set; }

        public void SetTypeInformations(List<TypeInformation> typeInformations)
        {
            this.TypeInformationsListBox.Items.Clear();
            this.TypeInformationsListBox.Items.AddRange(typeInformations.ToArray());
        }

        private void Accept()
        {
            this.Result.Clear();
            foreach (TypeInformation typeInformation in this.TypeInformationsListBox.SelectedItems)
            {
                this.Result.Add(typeInformation);
            }
            this.DialogResult = DialogResult.OK;
        }
    }
}
