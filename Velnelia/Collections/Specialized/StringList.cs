/*
 * Holds text lines as a List of strings that can be loaded from and saved to a file in a given
 * encoding, one item per line.
 */
namespace Velnelia.Collections.Specialized {
	using System.Collections.Generic;
	using System.IO;
	using System.Text;

	/// <summary>
	/// 行の一覧。ファイルから読み込み、ファイルへ保存できる。
	/// </summary>
	public class StringList: List<string> {
		public StringList() {
		}

		public StringList(string fileName, Encoding encoding) {
			// ReadAllLines drops the line terminators, and a final newline does not add an empty
			// item.
			this.AddRange(File.ReadAllLines(fileName, encoding));
		}

		public void SaveToFile(string fileName, Encoding encoding) {
			// WriteAllLines ends every line, the last included, with a newline.
			File.WriteAllLines(fileName, this, encoding);
		}
	}
}
