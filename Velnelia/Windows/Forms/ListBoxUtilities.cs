/*
 * Extension methods that move the selected items of a ListBox one place up or down, or remove
 * them. The move methods walk the selected indices in sorted order, swap each item with its
 * neighbour, collect the new indices and select them again at the end.
 */
namespace Velnelia.Windows.Forms {
	using System.Collections.Generic;
	using System.Windows.Forms;

	public static class ListBoxUtilities {
		/// <summary>
		/// 選択した項目を一つ上へ移す。先頭に詰まった項目はそのまま。選択は保たれる。
		/// </summary>
		public static void MoveUpSelectedItems(this ListBox listBox) {
			List<int> selected = new List<int>();
			// First index an item can still move into; items packed at the top stay where they
			// are.
			int top = 0;
			foreach(int index in GetSelectedIndices(listBox)) {
				if(top < index) {
					// Example with {0, 1, 3} selected: 0 and 1 stay and push top to 2, then 3
					// swaps with 2, giving {0, 1, 2}.
					Swap(listBox, index, index - 1);
					selected.Add(index - 1);
				}
				else {
					selected.Add(index);
					top = index + 1;
				}
			}
			Select(listBox, selected);
		}

		/// <summary>
		/// 選択した項目を一つ下へ移す。末尾に詰まった項目はそのまま。選択は保たれる。
		/// </summary>
		public static void MoveDownSelectedItems(this ListBox listBox) {
			List<int> selected = new List<int>();
			int bottom = listBox.Items.Count - 1;
			List<int> indices = GetSelectedIndices(listBox);
			// Walking from the bottom lets each item move into the slot freed by the one below it;
			// bottom plays the role top has above.
			indices.Reverse();
			foreach(int index in indices) {
				if(index < bottom) {
					Swap(listBox, index, index + 1);
					selected.Add(index + 1);
				}
				else {
					selected.Add(index);
					bottom = index - 1;
				}
			}
			Select(listBox, selected);
		}

		public static void RemoveSelectedItems(this ListBox listBox) {
			List<object> selected = new List<object>();
			// Items are copied first because removing them changes SelectedItems while it is being
			// enumerated.
			foreach(object item in listBox.SelectedItems) {
				selected.Add(item);
			}
			foreach(object item in selected) {
				listBox.Items.Remove(item);
			}
		}

		private static List<int> GetSelectedIndices(ListBox listBox) {
			List<int> indices = new List<int>();
			foreach(int index in listBox.SelectedIndices) {
				indices.Add(index);
			}
			// SelectedIndices is sorted here so the move methods can rely on ascending order.
			indices.Sort();
			return indices;
		}

		private static void Swap(ListBox listBox, int index, int other) {
			object item = listBox.Items[index];
			listBox.Items[index] = listBox.Items[other];
			listBox.Items[other] = item;
		}

		private static void Select(ListBox listBox, IEnumerable<int> indices) {
			// In SelectionMode.One each SetSelected replaces the previous one, so only the last
			// index stays selected.
			listBox.ClearSelected();
			foreach(int index in indices) {
				listBox.SetSelected(index, true);
			}
		}
	}
}
