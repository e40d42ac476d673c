// Stand-in for the outside library EV.Windows.Forms, which no package registry serves.
// It sorts a details ListView by the clicked column, with that column's sorter; a second
// click on the same column reverses the order.
using System;
using System.Collections;
using System.Windows.Forms;

namespace EV.Windows.Forms
{
    public class ListViewSortManager : IComparer
    {
        private readonly ListView ListView;
        private readonly Type[] ColumnSorters;
        private IComparer Sorter;
        private int Column = -1;
        private bool Descending;

        public ListViewSortManager(ListView listView, params Type[] columnSorters)
        {
            ListView = listView;
            ColumnSorters = columnSorters;
            ListView.ColumnClick += ListView_ColumnClick;
        }

        private void ListView_ColumnClick(object sender, ColumnClickEventArgs e)
        {
            Descending = (e.Column == Column) && !Descending;
            Column = e.Column;
            Sorter = (IComparer)Activator.CreateInstance(ColumnSorters[e.Column]);
            ListView.ListViewItemSorter = this;
            ListView.Sort();
        }

        public int Compare(object x, object y)
        {
            int result = Sorter.Compare(Text((ListViewItem)x), Text((ListViewItem)y));
            return Descending ? -result : result;
        }

        private string Text(ListViewItem item)
        {
            return Column < item.SubItems.Count ? item.SubItems[Column].Text : string.Empty;
        }
    }

    /// <summary>Compares the texts of two cells.</summary>
    public class ListViewTextSort : IComparer
    {
        public int Compare(object x, object y)
        {
            return string.Compare((string)x, (string)y, StringComparison.CurrentCulture);
        }
    }
}
