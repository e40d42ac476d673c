/*
 * Wraps any value so a list box shows the value's ToString text while Value keeps the object; a
 * null value makes ToString throw.
 */
namespace Velnelia.Windows.Forms {
	/// <summary>
	/// リストボックスに値を入れ、その文字列を表示する。
	/// </summary>
	public class ListBoxItem {
		public ListBoxItem(object value) {
			this.Value = value;
		}

		public object Value { get; private set; }

		public override string ToString() {
			return this.Value.ToString();
		}
	}
}
