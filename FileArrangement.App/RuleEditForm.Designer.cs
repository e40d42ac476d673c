namespace FileArrangement.App
{
    partial class RuleEditForm
    {
        private System.ComponentModel.IContainer components = null;

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(RuleEditForm));
            this.RootTableLayoutPanel = new System.Windows.Forms.TableLayoutPanel();
            this.DestinationBrowseField = new BrowseField.BrowseField();
            this.NameLabeledTextBox = new Velnelia.Windows.Forms.LabeledTextBox();
            this.OKCancelPanel1 = new Velnelia.Windows.Forms.OKCancelPanel();
            this.EffectsLabeledControl = new Velnelia.Windows.Forms.LabeledControl();
            this.ConditionEditButton = new System.Windows.Forms.Button();
            this.NewNamePatternLabeledTextBox = new Velnelia.Windows.Forms.LabeledTextBox();
            this.EffectsTableLayoutPanel = new System.Windows.Forms.TableLayoutPanel();
            this.EffectsManipulationToolStrip = new System.Windows.Forms.ToolStrip();
            this.AddNewToolStripButton = new System.Windows.Forms.ToolStripButton();
            this.CopyToolStripButton = new System.Windows.Forms.ToolStripButton();
            this.CutToolStripButton = new System.Windows.Forms.ToolStripButton();
            this.PasteToolStripButton = new System.Windows.Forms.ToolStripButton();
            this.RemoveToolStripButton = new System.Windows.Forms.ToolStripButton();
            this.EditAllToolStripButton = new System.Windows.Forms.ToolStripButton();
            this.UpToolStripButton = new System.Windows.Forms.ToolStripButton();
            this.DownToolStripButton = new System.Windows.Forms.ToolStripButton();
            this.EffectsListBox = new System.Windows.Forms.ListBox();
            this.RootTableLayoutPanel.SuspendLayout();
            this.EffectsTableLayoutPanel.SuspendLayout();
            this.EffectsManipulationToolStrip.SuspendLayout();
            this.SuspendLayout();
            // 
            // RootTableLayoutPanel
            // 
            this.RootTableLayoutPanel.ColumnCount = 1;
            this.RootTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100F));
            this.RootTableLayoutPanel.Controls.Add(this.DestinationBrowseField, 0, 1);
            this.RootTableLayoutPanel.Controls.Add(this.NameLabeledTextBox, 0, 0);
            this.RootTableLayoutPanel.Controls.Add(this.OKCancelPanel1, 0, 5);
            this.RootTableLayoutPanel.Controls.Add(this.EffectsLabeledControl, 0, 4);
            this.RootTableLayoutPanel.Controls.Add(this.ConditionEditButton, 0, 3);
            this.RootTableLayoutPanel.Controls.Add(this.NewNamePatternLabeledTextBox, 0, 2);
            this.RootTableLayoutPanel.Location = new System.Drawing.Point(12, 12);
            this.RootTableLayoutPanel.Name = "RootTableLayoutPanel";
            this.RootTableLayoutPanel.RowCount = 6;
            this.RootTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40F));
            this.RootTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40F));
            this.RootTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40F));
            this.RootTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 29F));
            this.RootTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50F));
            this.RootTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 32F));
            this.RootTableLayoutPanel.Size = new System.Drawing.Size(257, 428);
            this.RootTableLayoutPanel.TabIndex = 0;
            // 
            // DestinationBrowseField
            // 
            this.DestinationBrowseField.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
            this.DestinationBrowseField.BrowseType = BrowseField.BrowseField.BrowseTypes.Folder;
            this.DestinationBrowseField.Caption = "処理先(&D)";
            this.DestinationBrowseField.CaptionFont = new System.Drawing.Font("MS UI Gothic", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.DestinationBrowseField.CaptionForeColor = System.Drawing.SystemColors.ControlText;
            this.DestinationBrowseField.CaptionStyle = BrowseField.BrowseField.CaptionStyles.Top;
            this.DestinationBrowseField.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal;
            this.DestinationBrowseField.HideSelection = true;
            this.DestinationBrowseField.Location = new System.Drawing.Point(3, 43);
            this.DestinationBrowseField.Name = "DestinationBrowseField";
            this.DestinationBrowseField.PasswordChar = '\0';
            this.DestinationBrowseField.ReadOnly = false;
            this.DestinationBrowseField.ScrollBars = System.Windows.Forms.ScrollBars.None;
            this.DestinationBrowseField.SelectionLength = 0;
            this.DestinationBrowseField.Size = new System.Drawing.Size(128, 35);
            this.DestinationBrowseField.TabIndex = 1;
            this.DestinationBrowseField.TextAlign = System.Windows.Forms.HorizontalAlignment.Left;
            this.DestinationBrowseField.TextBackColor = System.Drawing.SystemColors.Window;
            this.DestinationBrowseField.TextFont = new System.Drawing.Font("MS UI Gothic", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.DestinationBrowseField.TextForeColor = System.Drawing.SystemColors.WindowText;
            // 
            // NameLabeledTextBox
            // 
            this.NameLabeledTextBox.Location = new System.Drawing.Point(3, 3);
            this.NameLabeledTextBox.Name = "NameLabeledTextBox";
            this.NameLabeledTextBox.Size = new System.Drawing.Size(109, 34);
            this.NameLabeledTextBox.TabIndex = 0;
            this.NameLabeledTextBox.TextBox.Dock = System.Windows.Forms.DockStyle.Fill;
            this.NameLabeledTextBox.TextBox.Location = new System.Drawing.Point(3, 15);
            this.NameLabeledTextBox.TextBox.Name = "";
            this.NameLabeledTextBox.TextBox.Size = new System.Drawing.Size(103, 19);
            this.NameLabeledTextBox.TextBox.TabIndex = 1;
            this.NameLabeledTextBox.TitleAnchor = System.Windows.Forms.AnchorStyles.Left;
            this.NameLabeledTextBox.TitleBackColor = System.Drawing.SystemColors.Control;
            this.NameLabeledTextBox.TitleDock = System.Windows.Forms.DockStyle.None;
            this.NameLabeledTextBox.TitleFont = new System.Drawing.Font("MS UI Gothic", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.NameLabeledTextBox.TitleForeColor = System.Drawing.SystemColors.ControlText;
            this.NameLabeledTextBox.TitleText = "名前(&N)";
            // 
            // OKCancelPanel1
            // 
            this.OKCancelPanel1.CancelButton.Anchor = System.Windows.Forms.AnchorStyles.None;
            this.OKCancelPanel1.CancelButton.Location = new System.Drawing.Point(123, 3);
            this.OKCancelPanel1.CancelButton.Name = "buttonCancel";
            this.OKCancelPanel1.CancelButton.Size = new System.Drawing.Size(75, 20);
            this.OKCancelPanel1.CancelButton.TabIndex = 1;
            this.OKCancelPanel1.CancelButton.Text = "Cancel(&C)";
            this.OKCancelPanel1.CancelButton.UseVisualStyleBackColor = true;
            this.OKCancelPanel1.CancelButton.Click += new System.EventHandler(this.okCancelPanel1_CancelButton_Click);
            this.OKCancelPanel1.Location = new System.Drawing.Point(3, 399);
            this.OKCancelPanel1.Name = "OKCancelPanel1";
            this.OKCancelPanel1.OKButton.Anchor = System.Windows.Forms.AnchorStyles.None;
            this.OKCancelPanel1.OKButton.Location = new System.Drawing.Point(16, 3);
            this.OKCancelPanel1.OKButton.Name = "buttonOK";
            this.OKCancelPanel1.OKButton.Size = new System.Drawing.Size(75, 20);
            this.OKCancelPanel1.OKButton.TabIndex = 0;
            this.OKCancelPanel1.OKButton.Text = "OK(&O)";
            this.OKCancelPanel1.OKButton.UseVisualStyleBackColor = true;
            this.OKCancelPanel1.OKButton.Click += new System.EventHandler(this.okCancelPanel1_OKButton_Click);
            this.OKCancelPanel1.Size = new System.Drawing.Size(214, 26);
            this.OKCancelPanel1.TabIndex = 5;
            // 
            // EffectsLabeledControl
            // 
            this.EffectsLabeledControl.Location = new System.Drawing.Point(3, 152);
            this.EffectsLabeledControl.Name = "EffectsLabeledControl";
            this.EffectsLabeledControl.Size = new System.Drawing.Size(80, 40);
            this.EffectsLabeledControl.TabIndex = 4;
            this.EffectsLabeledControl.TitleAnchor = System.Windows.Forms.AnchorStyles.Left;
            this.EffectsLabeledControl.TitleBackColor = System.Drawing.SystemColors.Control;
            this.EffectsLabeledControl.TitleDock = System.Windows.Forms.DockStyle.None;
            this.EffectsLabeledControl.TitleFont = new System.Drawing.Font("MS UI Gothic", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.EffectsLabeledControl.TitleForeColor = System.Drawing.SystemColors.ControlText;
            this.EffectsLabeledControl.TitleText = "効果(&E)";
            // 
            // ConditionEditButton
            // 
            this.ConditionEditButton.Location = new System.Drawing.Point(3, 123);
            this.ConditionEditButton.Name = "ConditionEditButton";
            this.ConditionEditButton.Size = new System.Drawing.Size(95, 23);
            this.ConditionEditButton.TabIndex = 3;
            this.ConditionEditButton.Text = "条件の編集(&G)";
            this.ConditionEditButton.UseVisualStyleBackColor = true;
            this.ConditionEditButton.Click += new System.EventHandler(this.ChangeConditionButton_Click);
            // 
            // NewNamePatternLabeledTextBox
            // 
            this.NewNamePatternLabeledTextBox.Location = new System.Drawing.Point(3, 83);
            this.NewNamePatternLabeledTextBox.Name = "NewNamePatternLabeledTextBox";
            this.NewNamePatternLabeledTextBox.Size = new System.Drawing.Size(109, 34);
            this.NewNamePatternLabeledTextBox.TabIndex = 2;
            this.NewNamePatternLabeledTextBox.TextBox.Dock = System.Windows.Forms.DockStyle.Fill;
            this.NewNamePatternLabeledTextBox.TextBox.Location = new System.Drawing.Point(3, 15);
            this.NewNamePatternLabeledTextBox.TextBox.Name = "";
            this.NewNamePatternLabeledTextBox.TextBox.Size = new System.Drawing.Size(103, 19);
            this.NewNamePatternLabeledTextBox.TextBox.TabIndex = 1;
            this.NewNamePatternLabeledTextBox.TitleAnchor = System.Windows.Forms.AnchorStyles.Left;
            this.NewNamePatternLabeledTextBox.TitleBackColor = System.Drawing.SystemColors.Control;
            this.NewNamePatternLabeledTextBox.TitleDock = System.Windows.Forms.DockStyle.None;
            this.NewNamePatternLabeledTextBox.TitleFont = new System.Drawing.Font("MS UI Gothic", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.NewNamePatternLabeledTextBox.TitleForeColor = System.Drawing.SystemColors.ControlText;
            this.NewNamePatternLabeledTextBox.TitleText = "新しいファイル名(&F)";
            // 
            // EffectsTableLayoutPanel
            // 
            this.EffectsTableLayoutPanel.ColumnCount = 1;
            this.EffectsTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50F));
            this.EffectsTableLayoutPanel.Controls.Add(this.EffectsManipulationToolStrip, 0, 0);
            this.EffectsTableLayoutPanel.Controls.Add(this.EffectsListBox, 0, 1);
            this.EffectsTableLayoutPanel.Location = new System.Drawing.Point(298, 163);
            this.EffectsTableLayoutPanel.Name = "EffectsTableLayoutPanel";
            this.EffectsTableLayoutPanel.RowCount = 2;
            this.EffectsTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 29F));
            this.EffectsTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50F));
            this.EffectsTableLayoutPanel.Size = new System.Drawing.Size(242, 190);
            this.EffectsTableLayoutPanel.TabIndex = 1;
            // 
            // EffectsManipulationToolStrip
            // 
            this.EffectsManipulationToolStrip.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.AddNewToolStripButton,
            this.CopyToolStripButton,
            this.CutToolStripButton,
            this.PasteToolStripButton,
            this.RemoveToolStripButton,
            this.EditAllToolStripButton,
            this.UpToolStripButton,
            this.DownToolStripButton});
            this.EffectsManipulationToolStrip.Location = new System.Drawing.Point(0, 0);
            this.EffectsManipulationToolStrip.Name = "EffectsManipulationToolStrip";
            this.EffectsManipulationToolStrip.Size = new System.Drawing.Size(242, 25);
            this.EffectsManipulationToolStrip.TabIndex = 0;
            this.EffectsManipulationToolStrip.Text = "toolStrip1";
            // 
            // AddNewToolStripButton
            // 
            this.AddNewToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.AddNewToolStripButton.Image = ((System.Drawing.Image)(resources.GetObject("AddNewToolStripButton.Image")));
            this.AddNewToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.AddNewToolStripButton.Name = "AddNewToolStripButton";
            this.AddNewToolStripButton.Size = new System.Drawing.Size(23, 22);
            this.AddNewToolStripButton.Text = "追加";
            this.AddNewToolStripButton.Click += new System.EventHandler(this.AddNewToolStripButton_Click);
            // 
            // CopyToolStripButton
            // 
            this.CopyToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.CopyToolStripButton.Image = ((System.Drawing.Image)(resources.GetObject("CopyToolStripButton.Image")));
            this.CopyToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.CopyToolStripButton.Name = "CopyToolStripButton";
            this.CopyToolStripButton.Size = new System.Drawing.Size(23, 22);
            this.CopyToolStripButton.Text = "コピー";
            this.CopyToolStripButton.Click += new System.EventHandler(this.CopyToolStripButton_Click);
            // 
            // CutToolStripButton
            // 
            this.CutToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.CutToolStripButton.Image = ((System.Drawing.Image)(resources.GetObject("CutToolStripButton.Image")));
            this.CutToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.CutToolStripButton.Name = "CutToolStripButton";
            this.CutToolStripButton.Size = new System.Drawing.Size(23, 22);
            this.CutToolStripButton.Text = "切り取り";
            this.CutToolStripButton.Click += new System.EventHandler(this.CutToolStripButton_Click);
            // 
            // PasteToolStripButton
            // 
            this.PasteToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.PasteToolStripButton.Image = ((System.Drawing.Image)(resources.GetObject("PasteToolStripButton.Image")));
            this.PasteToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.PasteToolStripButton.Name = "PasteToolStripButton";
            this.PasteToolStripButton.Size = new System.Drawing.Size(23, 22);
            this.PasteToolStripButton.Text = "貼り付け";
            this.PasteToolStripButton.Click += new System.EventHandler(this.PasteToolStripButton_Click);
            // 
            // RemoveToolStripButton
            // 
            this.RemoveToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.RemoveToolStripButton.Image = ((System.Drawing.Image)(resources.GetObject("RemoveToolStripButton.Image")));
            this.RemoveToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.RemoveToolStripButton.Name = "RemoveToolStripButton";
            this.RemoveToolStripButton.Size = new System.Drawing.Size(23, 22);
            this.RemoveToolStripButton.Text = "削除";
            this.RemoveToolStripButton.Click += new System.EventHandler(this.RemoveToolStripButton_Click);
            // 
            // EditAllToolStripButton
            // 
            this.EditAllToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.EditAllToolStripButton.Image = ((System.Drawing.Image)(resources.GetObject("EditAllToolStripButton.Image")));
            this.EditAllToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.EditAllToolStripButton.Name = "EditAllToolStripButton";
            this.EditAllToolStripButton.Size = new System.Drawing.Size(23, 22);
            this.EditAllToolStripButton.Text = "全て編集";
            this.EditAllToolStripButton.Click += new System.EventHandler(this.EditAllToolStripButton_Click);
            // 
            // UpToolStripButton
            // 
            this.UpToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.UpToolStripButton.Image = ((System.Drawing.Image)(resources.GetObject("UpToolStripButton.Image")));
            this.UpToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.UpToolStripButton.Name = "UpToolStripButton";
            this.UpToolStripButton.Size = new System.Drawing.Size(23, 22);
            this.UpToolStripButton.Text = "上へ";
            this.UpToolStripButton.Click += new System.EventHandler(this.UpToolStripButton_Click);
            // 
            // DownToolStripButton
            // 
            this.DownToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.DownToolStripButton.Image = ((System.Drawing.Image)(resources.GetObject("DownToolStripButton.Image")));
            this.DownToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.DownToolStripButton.Name = "DownToolStripButton";
            this.DownToolStripButton.Size = new System.Drawing.Size(23, 22);
            this.DownToolStripButton.Text = "下へ";
            this.DownToolStripButton.Click += new System.EventHandler(this.DownToolStripButton_Click);
            // 
            // EffectsListBox
            // 
            this.EffectsListBox.FormattingEnabled = true;
            this.EffectsListBox.ItemHeight = 12;
            this.EffectsListBox.Location = new System.Drawing.Point(3, 32);
            this.EffectsListBox.Name = "EffectsListBox";
            this.EffectsListBox.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended;
            this.EffectsListBox.Size = new System.Drawing.Size(120, 88);
            this.EffectsListBox.TabIndex = 0;
            this.EffectsListBox.DoubleClick += new System.EventHandler(this.EffectsListBox_DoubleClick);
            this.EffectsListBox.KeyDown += new System.Windows.Forms.KeyEventHandler(this.EffectsListBox_KeyDown);
            // 
            // RuleEditForm
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 12F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(652, 521);
            this.Controls.Add(this.EffectsTableLayoutPanel);
            this.Controls.Add(this.RootTableLayoutPanel);
            this.Name = "RuleEditForm";
            this.Text = "ルールの編集";
            this.Load += new System.EventHandler(this.RuleEditForm_Load);
            this.RootTableLayoutPanel.ResumeLayout(false);
            this.EffectsTableLayoutPanel.ResumeLayout(false);
            this.EffectsTableLayoutPanel.PerformLayout();
            this.EffectsManipulationToolStrip.ResumeLayout(false);
            this.EffectsManipulationToolStrip.PerformLayout();
            this.ResumeLayout(false);

        }

        private System.Windows.Forms.TableLayoutPanel RootTableLayoutPanel;
        private Velnelia.Windows.Forms.LabeledTextBox NameLabeledTextBox;
        private Velnelia.Windows.Forms.OKCancelPanel OKCancelPanel1;
        private BrowseField.BrowseField DestinationBrowseField;
        private System.Windows.Forms.Button ConditionEditButton;
        private Velnelia.Windows.Forms.LabeledControl EffectsLabeledControl;
        private System.Windows.Forms.TableLayoutPanel EffectsTableLayoutPanel;
        private System.Windows.Forms.ToolStrip EffectsManipulationToolStrip;
        private System.Windows.Forms.ToolStripButton AddNewToolStripButton;
        private System.Windows.Forms.ToolStripButton UpToolStripButton;
        private System.Windows.Forms.ToolStripButton DownToolStripButton;
        private System.Windows.Forms.ListBox EffectsListBox;
        private System.Windows.Forms.ToolStripButton EditAllToolStripButton;
        private System.Windows.Forms.ToolStripButton RemoveToolStripButton;
        private Velnelia.Windows.Forms.LabeledTextBox NewNamePatternLabeledTextBox;
        private System.Windows.Forms.ToolStripButton CopyToolStripButton;
        private System.Windows.Forms.ToolStripButton PasteToolStripButton;
        private System.Windows.Forms.ToolStripButton CutToolStripButton;
    }
}
