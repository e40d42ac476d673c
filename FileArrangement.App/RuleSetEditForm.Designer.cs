namespace FileArrangement.App
{
    partial class RuleSetEditForm
    {
        /// <summary>
        /// 必要なデザイナ変数です。
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// 使用中のリソースをすべてクリーンアップします。
        /// </summary>
        /// <param name="disposing">マネージ リソースが破棄される場合 true、破棄されない場合は false です。</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

		#region Windows フォーム デザイナで生成されたコード

		/// <summary>
		/// デザイナ サポートに必要なメソッドです。このメソッドの内容を
		/// コード エディタで変更しないでください。
		/// </summary>
		private void InitializeComponent()
		{
			System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(RuleSetEditForm));
			this.RootTableLayoutPanel = new System.Windows.Forms.TableLayoutPanel();
			this.RulesLabeledControl = new Velnelia.Windows.Forms.LabeledControl();
			this.SourceDirectoriesBrowseList = new BrowseList.BrowseList();
			this.TargetEntryGroupBox = new System.Windows.Forms.GroupBox();
			this.FilesRecursiveRadioButton = new System.Windows.Forms.RadioButton();
			this.FilesRadioButton = new System.Windows.Forms.RadioButton();
			this.OKCancelPanel1 = new Velnelia.Windows.Forms.OKCancelPanel();
			this.RulesTableLayoutPanel = new System.Windows.Forms.TableLayoutPanel();
			this.ToolStripRules = new System.Windows.Forms.ToolStrip();
			this.AddToolStripButton = new System.Windows.Forms.ToolStripButton();
			this.EditToolStripButton = new System.Windows.Forms.ToolStripButton();
			this.RemoveToolStripButton = new System.Windows.Forms.ToolStripButton();
			this.UpToolStripButton = new System.Windows.Forms.ToolStripButton();
			this.DownToolStripButton = new System.Windows.Forms.ToolStripButton();
			this.RulesListBox = new System.Windows.Forms.ListBox();
			this.CopyToolStripButton = new System.Windows.Forms.ToolStripButton();
			this.PasteToolStripButton = new System.Windows.Forms.ToolStripButton();
			this.CutToolStripButton = new System.Windows.Forms.ToolStripButton();
			this.RootTableLayoutPanel.SuspendLayout();
			this.TargetEntryGroupBox.SuspendLayout();
			this.RulesTableLayoutPanel.SuspendLayout();
			this.ToolStripRules.SuspendLayout();
			this.SuspendLayout();
			// 
			// RootTableLayoutPanel
			// 
			this.RootTableLayoutPanel.ColumnCount = 1;
			this.RootTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 318F));
			this.RootTableLayoutPanel.Controls.Add(this.RulesLabeledControl, 0, 1);
			this.RootTableLayoutPanel.Controls.Add(this.SourceDirectoriesBrowseList, 0, 0);
			this.RootTableLayoutPanel.Controls.Add(this.TargetEntryGroupBox, 0, 2);
			this.RootTableLayoutPanel.Controls.Add(this.OKCancelPanel1, 0, 3);
			this.RootTableLayoutPanel.Location = new System.Drawing.Point(12, 39);
			this.RootTableLayoutPanel.Name = "RootTableLayoutPanel";
			this.RootTableLayoutPanel.RowCount = 4;
			this.RootTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50F));
			this.RootTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50F));
			this.RootTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 52F));
			this.RootTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40F));
			this.RootTableLayoutPanel.Size = new System.Drawing.Size(318, 394);
			this.RootTableLayoutPanel.TabIndex = 0;
			// 
			// RulesLabeledControl
			// 
			this.RulesLabeledControl.Location = new System.Drawing.Point(3, 154);
			this.RulesLabeledControl.Name = "RulesLabeledControl";
			this.RulesLabeledControl.Size = new System.Drawing.Size(211, 117);
			this.RulesLabeledControl.TabIndex = 1;
			this.RulesLabeledControl.TitleAnchor = System.Windows.Forms.AnchorStyles.Left;
			this.RulesLabeledControl.TitleBackColor = System.Drawing.SystemColors.Control;
			this.RulesLabeledControl.TitleDock = System.Windows.Forms.DockStyle.None;
			this.RulesLabeledControl.TitleFont = new System.Drawing.Font("MS UI Gothic", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
			this.RulesLabeledControl.TitleForeColor = System.Drawing.SystemColors.ControlText;
			this.RulesLabeledControl.TitleText = "ルール(&R)";
			// 
			// SourceDirectoriesBrowseList
			// 
			this.SourceDirectoriesBrowseList.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
			this.SourceDirectoriesBrowseList.BrowseType = BrowseList.BrowseList.BrowseTypes.Folder;
			this.SourceDirectoriesBrowseList.Caption = "処理元ディレクトリ(&S)";
			this.SourceDirectoriesBrowseList.CaptionFont = new System.Drawing.Font("MS UI Gothic", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
			this.SourceDirectoriesBrowseList.CaptionForeColor = System.Drawing.SystemColors.ControlText;
			this.SourceDirectoriesBrowseList.CaptionStyle = BrowseList.BrowseList.CaptionStyles.Top;
			this.SourceDirectoriesBrowseList.EditEnabled = false;
			this.SourceDirectoriesBrowseList.ItemHeight = 12;
			this.SourceDirectoriesBrowseList.Location = new System.Drawing.Point(3, 3);
			this.SourceDirectoriesBrowseList.Name = "SourceDirectoriesBrowseList";
			this.SourceDirectoriesBrowseList.ScrollAlwaysVisible = false;
			this.SourceDirectoriesBrowseList.SelectedIndex = -1;
			this.SourceDirectoriesBrowseList.SelectedItem = null;
			this.SourceDirectoriesBrowseList.SelectedValue = null;
			this.SourceDirectoriesBrowseList.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended;
			this.SourceDirectoriesBrowseList.Size = new System.Drawing.Size(196, 80);
			this.SourceDirectoriesBrowseList.Sorted = true;
			this.SourceDirectoriesBrowseList.TabIndex = 0;
			this.SourceDirectoriesBrowseList.TextBackColor = System.Drawing.SystemColors.Window;
			this.SourceDirectoriesBrowseList.TextFont = new System.Drawing.Font("MS UI Gothic", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
			this.SourceDirectoriesBrowseList.TextForeColor = System.Drawing.SystemColors.WindowText;
			this.SourceDirectoriesBrowseList.TopIndex = 0;
			// 
			// TargetEntryGroupBox
			// 
			this.TargetEntryGroupBox.Controls.Add(this.FilesRecursiveRadioButton);
			this.TargetEntryGroupBox.Controls.Add(this.FilesRadioButton);
			this.TargetEntryGroupBox.Location = new System.Drawing.Point(3, 305);
			this.TargetEntryGroupBox.Name = "TargetEntryGroupBox";
			this.TargetEntryGroupBox.Size = new System.Drawing.Size(222, 45);
			this.TargetEntryGroupBox.TabIndex = 2;
			this.TargetEntryGroupBox.TabStop = false;
			this.TargetEntryGroupBox.Text = "処理対象(&T)";
			// 
			// FilesRecursiveRadioButton
			// 
			this.FilesRecursiveRadioButton.AutoSize = true;
			this.FilesRecursiveRadioButton.Location = new System.Drawing.Point(110, 18);
			this.FilesRecursiveRadioButton.Name = "FilesRecursiveRadioButton";
			this.FilesRecursiveRadioButton.Size = new System.Drawing.Size(101, 16);
			this.FilesRecursiveRadioButton.TabIndex = 1;
			this.FilesRecursiveRadioButton.TabStop = true;
			this.FilesRecursiveRadioButton.Text = "ファイル 再帰(&G)";
			this.FilesRecursiveRadioButton.UseVisualStyleBackColor = true;
			// 
			// FilesRadioButton
			// 
			this.FilesRadioButton.AutoSize = true;
			this.FilesRadioButton.Location = new System.Drawing.Point(17, 18);
			this.FilesRadioButton.Name = "FilesRadioButton";
			this.FilesRadioButton.Size = new System.Drawing.Size(72, 16);
			this.FilesRadioButton.TabIndex = 0;
			this.FilesRadioButton.TabStop = true;
			this.FilesRadioButton.Text = "ファイル(&F)";
			this.FilesRadioButton.UseVisualStyleBackColor = true;
			// 
			// OKCancelPanel1
			// 
			// 
			// OKCancelPanel1.CancelButton
			// 
			this.OKCancelPanel1.CancelButton.Anchor = System.Windows.Forms.AnchorStyles.None;
			this.OKCancelPanel1.CancelButton.Location = new System.Drawing.Point(196, 4);
			this.OKCancelPanel1.CancelButton.Name = "buttonCancel";
			this.OKCancelPanel1.CancelButton.TabIndex = 1;
			this.OKCancelPanel1.CancelButton.Text = "Cancel(&C)";
			this.OKCancelPanel1.CancelButton.UseVisualStyleBackColor = true;
			this.OKCancelPanel1.CancelButton.Click += new System.EventHandler(this.okCancelPanel1_CancelButton_Click);
			this.OKCancelPanel1.Location = new System.Drawing.Point(3, 357);
			this.OKCancelPanel1.Name = "OKCancelPanel1";
			// 
			// OKCancelPanel1.OKButton
			// 
			this.OKCancelPanel1.OKButton.Anchor = System.Windows.Forms.AnchorStyles.None;
			this.OKCancelPanel1.OKButton.Location = new System.Drawing.Point(40, 4);
			this.OKCancelPanel1.OKButton.Name = "buttonOK";
			this.OKCancelPanel1.OKButton.TabIndex = 0;
			this.OKCancelPanel1.OKButton.Text = "OK(&O)";
			this.OKCancelPanel1.OKButton.UseVisualStyleBackColor = true;
			this.OKCancelPanel1.OKButton.Click += new System.EventHandler(this.okCancelPanel1_OKButton_Click);
			this.OKCancelPanel1.Size = new System.Drawing.Size(312, 31);
			this.OKCancelPanel1.TabIndex = 3;
			// 
			// RulesTableLayoutPanel
			// 
			this.RulesTableLayoutPanel.ColumnCount = 1;
			this.RulesTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100F));
			this.RulesTableLayoutPanel.Controls.Add(this.ToolStripRules, 0, 0);
			this.RulesTableLayoutPanel.Controls.Add(this.RulesListBox, 0, 1);
			this.RulesTableLayoutPanel.Location = new System.Drawing.Point(340, 132);
			this.RulesTableLayoutPanel.Name = "RulesTableLayoutPanel";
			this.RulesTableLayoutPanel.RowCount = 2;
			this.RulesTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30F));
			this.RulesTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20F));
			this.RulesTableLayoutPanel.Size = new System.Drawing.Size(218, 131);
			this.RulesTableLayoutPanel.TabIndex = 1;
			// 
			// ToolStripRules
			// 
			this.ToolStripRules.Dock = System.Windows.Forms.DockStyle.None;
			this.ToolStripRules.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.AddToolStripButton,
            this.CopyToolStripButton,
            this.CutToolStripButton,
            this.PasteToolStripButton,
            this.RemoveToolStripButton,
            this.EditToolStripButton,
            this.UpToolStripButton,
            this.DownToolStripButton});
			this.ToolStripRules.Location = new System.Drawing.Point(0, 0);
			this.ToolStripRules.Name = "ToolStripRules";
			this.ToolStripRules.Size = new System.Drawing.Size(218, 25);
			this.ToolStripRules.TabIndex = 1;
			this.ToolStripRules.Text = "ToolStripRules";
			// 
			// AddToolStripButton
			// 
			this.AddToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
			this.AddToolStripButton.Image = ((System.Drawing.Image)(resources.GetObject("AddToolStripButton.Image")));
			this.AddToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta;
			this.AddToolStripButton.Name = "AddToolStripButton";
			this.AddToolStripButton.Size = new System.Drawing.Size(23, 22);
			this.AddToolStripButton.Text = "追加";
			this.AddToolStripButton.Click += new System.EventHandler(this.AddToolStripButton_Click);
			// 
			// EditToolStripButton
			// 
			this.EditToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
			this.EditToolStripButton.Image = ((System.Drawing.Image)(resources.GetObject("EditToolStripButton.Image")));
			this.EditToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta;
			this.EditToolStripButton.Name = "EditToolStripButton";
			this.EditToolStripButton.Size = new System.Drawing.Size(23, 22);
			this.EditToolStripButton.Text = "編集";
			this.EditToolStripButton.Click += new System.EventHandler(this.EditToolStripButton_Click);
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
			// RulesListBox
			// 
			this.RulesListBox.FormattingEnabled = true;
			this.RulesListBox.ItemHeight = 12;
			this.RulesListBox.Location = new System.Drawing.Point(3, 33);
			this.RulesListBox.Name = "RulesListBox";
			this.RulesListBox.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended;
			this.RulesListBox.Size = new System.Drawing.Size(120, 76);
			this.RulesListBox.TabIndex = 0;
			this.RulesListBox.DoubleClick += new System.EventHandler(this.RulesListBox_DoubleClick);
			this.RulesListBox.KeyDown += new System.Windows.Forms.KeyEventHandler(this.RulesListBox_KeyDown);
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
			// RuleSetEditForm
			// 
			this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 12F);
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
			this.ClientSize = new System.Drawing.Size(582, 477);
			this.Controls.Add(this.RootTableLayoutPanel);
			this.Controls.Add(this.RulesTableLayoutPanel);
			this.Name = "RuleSetEditForm";
			this.Text = "RuleSetEditForm";
			this.Load += new System.EventHandler(this.RuleSetEditForm_Load);
			this.RootTableLayoutPanel.ResumeLayout(false);
			this.TargetEntryGroupBox.ResumeLayout(false);
			this.TargetEntryGroupBox.PerformLayout();
			this.RulesTableLayoutPanel.ResumeLayout(false);
			this.RulesTableLayoutPanel.PerformLayout();
			this.ToolStripRules.ResumeLayout(false);
			this.ToolStripRules.PerformLayout();
			this.ResumeLayout(false);

		}

		#endregion


		private BrowseList.BrowseList SourceDirectoriesBrowseList;
		private System.Windows.Forms.GroupBox TargetEntryGroupBox;
		private System.Windows.Forms.RadioButton FilesRecursiveRadioButton;
		private System.Windows.Forms.RadioButton FilesRadioButton;
		private Velnelia.Windows.Forms.OKCancelPanel OKCancelPanel1;
		private System.Windows.Forms.TableLayoutPanel RootTableLayoutPanel;
		private System.Windows.Forms.TableLayoutPanel RulesTableLayoutPanel;
		private System.Windows.Forms.ListBox RulesListBox;
		private Velnelia.Windows.Forms.LabeledControl RulesLabeledControl;
		private System.Windows.Forms.ToolStrip ToolStripRules;
		private System.Windows.Forms.ToolStripButton AddToolStripButton;
		private System.Windows.Forms.ToolStripButton EditToolStripButton;
		private System.Windows.Forms.ToolStripButton RemoveToolStripButton;
		private System.Windows.Forms.ToolStripButton UpToolStripButton;
		private System.Windows.Forms.ToolStripButton DownToolStripButton;
		private System.Windows.Forms.ToolStripButton CopyToolStripButton;
		private System.Windows.Forms.ToolStripButton CutToolStripButton;
		private System.Windows.Forms.ToolStripButton PasteToolStripButton;
    }
}
