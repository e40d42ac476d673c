using System.Windows.Forms;

namespace FileArrangement.App
{
    partial class TypeInformationsListUpForm
    {
        /// <summary>
        /// 必要なデザイナー変数です。
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// 使用中のリソースをすべてクリーンアップします。
        /// </summary>
        /// <param name="disposing">マネージド リソースを破棄する場合は true を指定し、その他の場合は false を指定します。</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Windows フォーム デザイナーで生成されたコード

        /// <summary>
        /// デザイナー サポートに必要なメソッドです。このメソッドの内容を
        /// コード エディターで変更しないでください。
        /// </summary>
        private void InitializeComponent()
        {
            this.TypeInformationsListView = new System.Windows.Forms.ListView();
            this.SuspendLayout();
            // 
            // TypeInformationsListView
            // 
            this.TypeInformationsListView.Location = new System.Drawing.Point(44, 32);
            this.TypeInformationsListView.Name = "TypeInformationsListView";
            this.TypeInformationsListView.Size = new System.Drawing.Size(121, 97);
            this.TypeInformationsListView.TabIndex = 0;
            this.TypeInformationsListView.UseCompatibleStateImageBehavior = false;
            // 
            // TypeInformationsListUpForm
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 12F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(818, 495);
            this.Controls.Add(this.TypeInformationsListView);
            this.Name = "TypeInformationsListUpForm";
            this.Text = "TypeInformationsListUpForm";
            this.Load += new System.EventHandler(this.TypeInformationsListUpForm_Load);
            this.ResumeLayout(false);

        }

        #endregion

        ListView TypeInformationsListView;

    }
}
