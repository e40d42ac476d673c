/*
 * Shows a list of TypeInformation records as a grid, one row per record, with five columns: name,
 * description, author, version and location. The constructor sets details view, grid lines and a
 * sort manager. Load stretches the list over the form. Initialize fills the columns and rows, and
 * may run only once per form.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows.Forms;
using EV.Windows.Forms;
using FileArrangement.Plugins;

namespace FileArrangement.App
{
    public partial class TypeInformationsListUpForm : Form
    {
        #region メンバ

        bool Initialized = false;
        ListViewSortManager SortManager = null;

        #endregion

        #region 初期化

        public TypeInformationsListUpForm()
        {
            this.InitializeComponent();

            // The five sorter types match the five columns that Initialize adds later, one text
            // sorter per column.
            this.SortManager = new ListViewSortManager(this.TypeInformationsListView, typeof(ListViewTextSort), typeof(ListViewTextSort), typeof(ListViewTextSort), typeof(ListViewTextSort), typeof(ListViewTextSort));
            this.TypeInformationsListView.View = View.Details;
            this.TypeInformationsListView.GridLines = true;
        }
        private void TypeInformationsListUpForm_Load(object sender, EventArgs e)
        {
            this.TypeInformationsListView.Dock = DockStyle.Fill;
            
        }

        public void Initialize(List<TypeInformation> list)
        {
            // A second call would add the five columns and every row again.
            if (this.Initialized)
            {
                throw new InvalidOperationException("2度呼ばないで下さい");
            }
            //列
            this.TypeInformationsListView.Columns.Add("名前", 200);
            this.TypeInformationsListView.Columns.Add("説明", 500);
            // The author and version columns keep the default width.
            this.TypeInformationsListView.Columns.Add("作者");
            this.TypeInformationsListView.Columns.Add("バージョン");
            this.TypeInformationsListView.Columns.Add("場所", 400);

            //行
            ListViewItem item;
            foreach (TypeInformation data in list)
            {
                // Name fills the first column; each SubItems.Add fills the next column in order,
                // so this order must match the column order above.
                item = new ListViewItem(data.Name);
                item.SubItems.Add(data.Description);
                item.SubItems.Add(data.Author);
                item.SubItems.Add(data.Version);
                item.SubItems.Add(data.Location);
                this.TypeInformationsListView.Items.Add(item);
            }
            // An empty list still leaves the five columns, with no rows.
            this.Initialized = true;
        }

        #endregion


    }
}
