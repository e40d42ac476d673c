/*
 * Two equal-width columns hold the OK and Cancel buttons, each centred in its cell by Anchor None,
 * in a 30-pixel-high panel. The buttons are exposed so the owner sets their text and click
 * handlers; the panel itself sets no DialogResult.
 */
namespace Velnelia.Windows.Forms {
	using System.Windows.Forms;

	/// <summary>
	/// OK ボタンとキャンセルボタンを横に並べたパネル。
	/// </summary>
	public class OKCancelPanel: UserControl {
		public OKCancelPanel() {
			TableLayoutPanel table = new TableLayoutPanel { Dock = DockStyle.Fill, ColumnCount = 2, RowCount = 1 };
			table.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 50F));
			table.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 50F));
			this.OKButton = new Button { Text = "OK", Anchor = AnchorStyles.None };
			this.CancelButton = new Button { Text = "Cancel", Anchor = AnchorStyles.None };
			table.Controls.Add(this.OKButton, 0, 0);
			table.Controls.Add(this.CancelButton, 1, 0);
			this.Controls.Add(table);
			this.Height = 30;
		}

		public Button OKButton { get; private set; }

		public Button CancelButton { get; private set; }
	}
}
