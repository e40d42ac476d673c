using System.Windows.Forms;
using Velnelia.Windows.Forms;

namespace FileArrangement.App
{
    partial class ConditionEditForm 
    {
        /// <summary>
        /// 必要なデザイン変数です。
        /// </summary>
        private System.ComponentModel.IContainer components = null;


        /// <summary>
        /// 使用中のリソースをすべてクリーンアップします。
        /// </summary>
        /// <param name="disposing">マネージ リソースを破棄する場合は true を指定し、その他の場合は false を指定します。</param>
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
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(ConditionEditForm));
            this.RootTableLayoutPanel = new System.Windows.Forms.TableLayoutPanel();
            this.okCancelPanel1 = new Velnelia.Windows.Forms.OKCancelPanel();
            this.ConditionPanel = new System.Windows.Forms.Panel();
            this.ManipulationToolStrip = new System.Windows.Forms.ToolStrip();
            this.ChangeConditionToolStripButton = new System.Windows.Forms.ToolStripButton();
            this.CopyToolStripButton = new System.Windows.Forms.ToolStripButton();
            this.PasteChangeToolStripButton = new System.Windows.Forms.ToolStripButton();
            this.RootTableLayoutPanel.SuspendLayout();
            this.ManipulationToolStrip.SuspendLayout();
            this.SuspendLayout();
            // 
            // RootTableLayoutPanel
            // 
            this.RootTableLayoutPanel.ColumnCount = 1;
            this.RootTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100F));
            this.RootTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20F));
            this.RootTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20F));
            this.RootTableLayoutPanel.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20F));
            this.RootTableLayoutPanel.Controls.Add(this.okCancelPanel1, 0, 2);
            this.RootTableLayoutPanel.Controls.Add(this.ConditionPanel, 0, 1);
            this.RootTableLayoutPanel.Controls.Add(this.ManipulationToolStrip, 0, 0);
            this.RootTableLayoutPanel.Location = new System.Drawing.Point(21, 27);
            this.RootTableLayoutPanel.Name = "RootTableLayoutPanel";
            this.RootTableLayoutPanel.RowCount = 3;
            this.RootTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30F));
            this.RootTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100F));
            this.RootTableLayoutPanel.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40F));
            this.RootTableLayoutPanel.Size = new System.Drawing.Size(248, 201);
            this.RootTableLayoutPanel.TabIndex = 0;
            // 
            // okCancelPanel1
            // 
            this.okCancelPanel1.CancelButton.Anchor = System.Windows.Forms.AnchorStyles.None;
            this.okCancelPanel1.CancelButton.Location = new System.Drawing.Point(123, 5);
            this.okCancelPanel1.CancelButton.Name = "buttonCancel";
            this.okCancelPanel1.CancelButton.TabIndex = 1;
            this.okCancelPanel1.CancelButton.Text = "Cancel(&C)";
            this.okCancelPanel1.CancelButton.UseVisualStyleBackColor = true;
            this.okCancelPanel1.CancelButton.Click += new System.EventHandler(this.okCancelPanel1_CancelButton_Click);
            this.okCancelPanel1.Location = new System.Drawing.Point(3, 164);
            this.okCancelPanel1.Name = "okCancelPanel1";
            this.okCancelPanel1.OKButton.Anchor = System.Windows.Forms.AnchorStyles.None;
            this.okCancelPanel1.OKButton.Location = new System.Drawing.Point(16, 5);
            this.okCancelPanel1.OKButton.Name = "buttonOK";
            this.okCancelPanel1.OKButton.TabIndex = 0;
            this.okCancelPanel1.OKButton.Text = "OK(&O)";
            this.okCancelPanel1.OKButton.UseVisualStyleBackColor = true;
            this.okCancelPanel1.OKButton.Click += new System.EventHandler(this.okCancelPanel1_OKButton_Click);
            this.okCancelPanel1.Size = new System.Drawing.Size(214, 34);
            this.okCancelPanel1.TabIndex = 2;
            // 
            // ConditionPanel
            // 
            this.ConditionPanel.Location = new System.Drawing.Point(3, 33);
            this.ConditionPanel.Name = "ConditionPanel";
            this.ConditionPanel.Size = new System.Drawing.Size(200, 100);
            this.ConditionPanel.TabIndex = 1;
            // 
            // ManipulationToolStrip
            // 
            this.ManipulationToolStrip.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.ChangeConditionToolStripButton,
            this.CopyToolStripButton,
            this.PasteChangeToolStripButton});
            this.ManipulationToolStrip.Location = new System.Drawing.Point(0, 0);
            this.ManipulationToolStrip.Name = "ManipulationToolStrip";
            this.ManipulationToolStrip.Size = new System.Drawing.Size(248, 25);
            this.ManipulationToolStrip.TabIndex = 3;
            // 
            // ChangeConditionToolStripButton
            // 
            this.ChangeConditionToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.ChangeConditionToolStripButton.Image = ((System.Drawing.Image)(resources.GetObject("ChangeConditionToolStripButton.Image")));
            this.ChangeConditionToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.ChangeConditionToolStripButton.Name = "ChangeConditionToolStripButton";
            this.ChangeConditionToolStripButton.Size = new System.Drawing.Size(23, 22);
            this.ChangeConditionToolStripButton.Text = "変更(&S)";
            this.ChangeConditionToolStripButton.Click += new System.EventHandler(this.ChangeConditionToolStripButton_Click);
            // 
            // CopyToolStripButton
            // 
            this.CopyToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.CopyToolStripButton.Image = ((System.Drawing.Image)(resources.GetObject("CopyToolStripButton.Image")));
            this.CopyToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.CopyToolStripButton.Name = "CopyToolStripButton";
            this.CopyToolStripButton.Size = new System.Drawing.Size(23, 22);
            this.CopyToolStripButton.Text = "コピー(&D)";
            this.CopyToolStripButton.Click += new System.EventHandler(this.CopyToolStripButton_Click);
            // 
            // PasteChangeToolStripButton
            // 
            this.PasteChangeToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
            this.PasteChangeToolStripButton.Image = ((System.Drawing.Image)(resources.GetObject("PasteChangeToolStripButton.Image")));
            this.PasteChangeToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.PasteChangeToolStripButton.Name = "PasteChangeToolStripButton";
            this.PasteChangeToolStripButton.Size = new System.Drawing.Size(23, 22);
            this.PasteChangeToolStripButton.Text = "貼り付け変更(&P)";
            this.PasteChangeToolStripButton.Click += new System.EventHandler(this.PasteChangeToolStripButton_Click);
            // 
            // ConditionEditForm
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 12F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(710, 478);
            this.Controls.Add(this.RootTableLayoutPanel);
            this.Name = "ConditionEditForm";
            this.Text = "条件の編集";
            this.Load += new System.EventHandler(this.ConditionEditForm_Load);
            this.RootTableLayoutPanel.ResumeLayout(false);
            this.RootTableLayoutPanel.PerformLayout();
            this.ManipulationToolStrip.ResumeLayout(false);
            this.ManipulationToolStrip.PerformLayout();
            this.ResumeLayout(false);

        }

        #endregion

        private TableLayoutPanel RootTableLayoutPanel;
        private OKCancelPanel okCancelPanel1;
        private Panel ConditionPanel;
        private ToolStrip ManipulationToolStrip;
        private ToolStripButton ChangeConditionToolStripButton;
        private ToolStripButton CopyToolStripButton;
        private ToolStripButton PasteChangeToolStripButton;
    }
}
