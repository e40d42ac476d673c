/*
 * Wraps one item with the file name it belongs to and a modified flag that callers set themselves.
 * Assigning the item, including through the constructor, rejects null.
 */
namespace Velnelia.IO {
	using System;

	public class EditableItemInformation<T> {
		private T ItemStore;
		public T Item {
			get {
				return ItemStore;
			}
			set {
				SetItem(value);
			}
		}

		private string FileNameStore;
		public string FileName {
			get {
				// A null file name becomes empty on first read, so FileName never returns null.
				if(FileNameStore == null) {
					FileNameStore = string.Empty;
				}
				return FileNameStore;
			}
			set {
				FileNameStore = value;
			}
		}

		public bool Modified { get; set; }
		private void SetItem(T value) {
			if(value == null) {
				throw new ArgumentNullException("value");
			}

			ItemStore = value;
		}

		public override string ToString() {
			return Item.ToString();
		}

		public EditableItemInformation(T item): base() {
			this.Item = item;
		}
	}
}
