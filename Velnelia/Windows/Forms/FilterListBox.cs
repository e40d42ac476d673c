/*
 * A text box above a list box that shows only the items of a source collection passing
 * IsMatchedItem, up to MaxShowItemsCount. Every change of the filter text rebuilds the list
 * through UpdateMatchedItems and then raises FilterTextChanged; the double-click and key events of
 * the inner list are passed on with this control as sender. IsMatchedItem must read FilterText
 * itself to filter by it, and changing IsMatchedItem or MaxShowItemsCount has no effect until
 * UpdateMatchedItems or SetSource runs.
 */
namespace Velnelia.Windows.Forms {
	using System;
	using System.Collections;
	using System.Collections.Generic;
	using System.Drawing;
	using System.Windows.Forms;

	/// <summary>
	/// 入力欄の文字で絞り込んだ、元の一覧の項目を表示するリストボックス。
	/// </summary>
	public class FilterListBox: UserControl {
		private readonly TextBox FilterTextBox = new TextBox();
		private readonly ListBox ListBox = new ListBox();
		private IEnumerable Source;

		public FilterListBox() {
			this.FilterTextBox.Dock = DockStyle.Top;
			this.ListBox.Dock = DockStyle.Fill;
			this.ListBox.IntegralHeight = false;
			// The Fill list box is added before the Top text box so the text box docks first and
			// the list takes the space below it.
			this.Controls.Add(this.ListBox);
			this.Controls.Add(this.FilterTextBox);

			// The list is rebuilt before the event is raised, so handlers see the filtered items.
			this.FilterTextBox.TextChanged += delegate {
				this.UpdateMatchedItems();
				if(this.FilterTextChanged != null) {
					this.FilterTextChanged(this, EventArgs.Empty);
				}
			};
			this.ListBox.DoubleClick += delegate(object sender, EventArgs e) {
				if(this.ListBoxDoubleClick != null) {
					this.ListBoxDoubleClick(this, e);
				}
			};
			this.ListBox.KeyDown += delegate(object sender, KeyEventArgs e) {
				if(this.ListBoxKeyDown != null) {
					this.ListBoxKeyDown(this, e);
				}
			};
		}

		public event EventHandler FilterTextChanged;
		public event EventHandler ListBoxDoubleClick;
		public event KeyEventHandler ListBoxKeyDown;

		/// <summary>
		/// 項目を表示するか判定する。null の場合は全ての項目を表示する。
		/// </summary>
		public Predicate<object> IsMatchedItem { get; set; }

		/// <summary>
		/// 表示する項目数の上限。0 の場合は上限なし。
		/// </summary>
		public int MaxShowItemsCount { get; set; }

		public string FilterText {
			get { return this.FilterTextBox.Text; }
			set { this.FilterTextBox.Text = value; }
		}

		public SelectionMode SelectionMode {
			get { return this.ListBox.SelectionMode; }
			set { this.ListBox.SelectionMode = value; }
		}

		public int HorizontalExtent {
			get { return this.ListBox.HorizontalExtent; }
			set { this.ListBox.HorizontalExtent = value; }
		}

		public bool HorizontalScrollbar {
			get { return this.ListBox.HorizontalScrollbar; }
			set { this.ListBox.HorizontalScrollbar = value; }
		}

		public ContextMenuStrip ListBoxContextMenuStrip {
			get { return this.ListBox.ContextMenuStrip; }
			set { this.ListBox.ContextMenuStrip = value; }
		}

		public ContextMenuStrip TextBoxContextMenuStrip {
			get { return this.FilterTextBox.ContextMenuStrip; }
			set { this.FilterTextBox.ContextMenuStrip = value; }
		}

		public Color TextBackColor {
			get { return this.ListBox.BackColor; }
			set {
				this.ListBox.BackColor = value;
				this.FilterTextBox.BackColor = value;
			}
		}

		public Color TextForeColor {
			get { return this.ListBox.ForeColor; }
			set {
				this.ListBox.ForeColor = value;
				this.FilterTextBox.ForeColor = value;
			}
		}

		/// <summary>
		/// Only the reference is kept; later changes to the source show after the next
		/// UpdateMatchedItems.
		/// </summary>
		public void SetSource(IEnumerable source) {
			this.Source = source;
			this.UpdateMatchedItems();
		}

		/// <summary>
		/// 元の一覧から条件に合う項目を表示し直す。表示が続く項目の選択は保たれる。
		/// </summary>
		public void UpdateMatchedItems() {
			// The selection is taken before Items.Clear, which drops it; items are matched again
			// with Contains, which uses Equals.
			List<object> selected = this.GetSelectedItems<object>();
			// BeginUpdate and EndUpdate keep the list box from redrawing for each added item.
			this.ListBox.BeginUpdate();
			this.ListBox.Items.Clear();
			if(this.Source != null) {
				foreach(object item in this.Source) {
					// The limit is checked before each item: with a limit of 3, the loop stops
					// once 3 items are shown; 0 or a negative value fails 0 < max and means no
					// limit.
					if(0 < this.MaxShowItemsCount && this.MaxShowItemsCount <= this.ListBox.Items.Count) {
						break;
					}
					if(this.IsMatchedItem == null || this.IsMatchedItem(item)) {
						int index = this.ListBox.Items.Add(item);
						// An item not shown before, or filtered out now, cannot come back
						// selected.
						if(selected.Contains(item)) {
							this.ListBox.SetSelected(index, true);
						}
					}
				}
			}
			this.ListBox.EndUpdate();
		}

		public void ClearFilterText() {
			this.FilterText = string.Empty;
		}

		public void SelectFirstItem() {
			// Clearing first leaves only the first item selected in the multi-select modes.
			this.ListBox.ClearSelected();
			if(0 < this.ListBox.Items.Count) {
				this.ListBox.SetSelected(0, true);
			}
		}

		public T GetSelectedItem<T>() {
			// With nothing selected this is null, which casts to null for a reference type but
			// throws NullReferenceException for a value type T.
			return (T) this.ListBox.SelectedItem;
		}

		public List<T> GetSelectedItems<T>() {
			List<T> items = new List<T>();
			foreach(object item in this.ListBox.SelectedItems) {
				// Every selected item must be a T, or the cast throws InvalidCastException.
				items.Add((T) item);
			}
			return items;
		}

		public int GetSelectedItemsCount() {
			return this.ListBox.SelectedItems.Count;
		}
	}

	/// <summary>
	/// Puts a FilterListBox under the title of a LabeledControl.
	/// </summary>
	public class LabeledFilterListBox: LabeledControl {
		public LabeledFilterListBox() {
			this.FilterListBox = new FilterListBox();
			this.SetContent(this.FilterListBox);
		}

		public FilterListBox FilterListBox { get; private set; }
	}
}
