/*
 * Keeps editable items in order and builds arrays from them. The wrapped items and the file names
 * come out in the same order and length, and the modified subset keeps that order.
 */
namespace Velnelia.IO {
	using System.Collections.Generic;
	using System.Collections.ObjectModel;

	public class EditableItemInformationCollection<T>: Collection<EditableItemInformation<T>> {
		public EditableItemInformation<T>[] GetModifiedItems() {
			List<EditableItemInformation<T>> list = new List<EditableItemInformation<T>>();
			foreach(EditableItemInformation<T> info in this.Items) {
				// Only the Modified flag counts, and nothing in this class sets it.
				if(info.Modified) {
					list.Add(info);
				}
			}
			return list.ToArray();
		}

		public T[] GetItems() {
			List<T> list = new List<T>();
			foreach(EditableItemInformation<T> info in this.Items) {
				list.Add(info.Item);
			}
			return list.ToArray();
		}

		public string[] GetFileNames() {
			List<string> fileNames = new List<string>();
			foreach(EditableItemInformation<T> info in this.Items) {
				fileNames.Add(info.FileName);
			}
			return fileNames.ToArray();
		}
	}
}
