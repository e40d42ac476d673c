/*
 * A title label above one content control, laid out in a one-column, two-row table. SetContent
 * puts the content into the lower row, replacing any earlier one; the subclasses here each create
 * their content control in their constructor and expose it as a property.
 */
namespace Velnelia.Windows.Forms {
	using System.Drawing;
	using System.Windows.Forms;

	/// <summary>
	/// タイトルのラベルと、その下に置いた一つのコントロールを表す。
	/// </summary>
	public class LabeledControl: UserControl {
		private readonly TableLayoutPanel Table = new TableLayoutPanel();
		private readonly Label TitleLabel = new Label();
		private Control Content;

		public LabeledControl() {
			this.Table.Dock = DockStyle.Fill;
			this.Table.ColumnCount = 1;
			this.Table.RowCount = 2;
			this.Table.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 100F));
			// The title row is as tall as the label, and the content row takes all the remaining
			// height.
			this.Table.RowStyles.Add(new RowStyle(SizeType.AutoSize));
			this.Table.RowStyles.Add(new RowStyle(SizeType.Percent, 100F));
			this.TitleLabel.AutoSize = true;
			this.TitleLabel.Anchor = AnchorStyles.Left;
			// No margin, so the title sits directly on the table edge and the content below it.
			this.TitleLabel.Margin = Padding.Empty;
			this.Table.Controls.Add(this.TitleLabel, 0, 0);
			this.Controls.Add(this.Table);
			this.Size = new Size(150, 44);
		}

		public string TitleText {
			get { return this.TitleLabel.Text; }
			set { this.TitleLabel.Text = value; }
		}

		public Font TitleFont {
			get { return this.TitleLabel.Font; }
			set { this.TitleLabel.Font = value; }
		}

		public Color TitleForeColor {
			get { return this.TitleLabel.ForeColor; }
			set { this.TitleLabel.ForeColor = value; }
		}

		public Color TitleBackColor {
			get { return this.TitleLabel.BackColor; }
			set { this.TitleLabel.BackColor = value; }
		}

		public DockStyle TitleDock {
			get { return this.TitleLabel.Dock; }
			set { this.TitleLabel.Dock = value; }
		}

		public AnchorStyles TitleAnchor {
			get { return this.TitleLabel.Anchor; }
			set { this.TitleLabel.Anchor = value; }
		}

		public void SetContent(Control content) {
			if(this.Content != null) {
				// The old content is only removed from the table, not disposed.
				this.Table.Controls.Remove(this.Content);
			}
			this.Content = content;
			// Overwrites any Dock and Margin the caller set on the content, so it always fills the
			// lower row without a gap.
			content.Dock = DockStyle.Fill;
			content.Margin = Padding.Empty;
			this.Table.Controls.Add(content, 0, 1);
		}
	}

	public class LabeledTextBox: LabeledControl {
		public LabeledTextBox() {
			this.TextBox = new TextBox();
			this.SetContent(this.TextBox);
		}

		public TextBox TextBox { get; private set; }
	}

	public class LabeledComboBox: LabeledControl {
		public LabeledComboBox() {
			this.ComboBox = new ComboBox();
			this.SetContent(this.ComboBox);
		}

		public ComboBox ComboBox { get; private set; }
	}
}
