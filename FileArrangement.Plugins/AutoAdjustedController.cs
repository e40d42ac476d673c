/*
 * Builds a root panel wrapping a contents panel. Subclasses fill it in SetUpContentControls, and
 * each add or remove restacks the children and resizes both panels to fit.
 */
using System.Collections.Generic;
using System.Windows.Forms;
using Velnelia.Windows.Forms.AutoGeneration;

namespace FileArrangement.Plugins {
	public abstract class AutoAdjustedController<T> : Controller {
		private const int Margin = 3;
		private Panel Root;

		protected abstract void SetUpContentControls();

		protected AutoAdjustedController( object target )
			: base( target ) {
		}

		protected T CastedTarget {
			get { return (T)this.Target; }
		}

		protected Panel ContentsPanel { get; private set; }

		public override bool IsValidControlValues() {
			return true;
		}

		protected override Control CreateControl() {
			this.Root = new Panel();
			this.ContentsPanel = new Panel();
			this.Root.Controls.Add( this.ContentsPanel );
			// ContentsPanel has to exist first, because subclasses add their controls through
			// AddContent, which uses it.
			this.SetUpContentControls();
			return this.Root;
		}

		protected void AddContent( Control content ) {
			this.ContentsPanel.Controls.Add( content );
			this.AdjustControls();
		}

		protected void RemoveContent( Control content ) {
			this.ContentsPanel.Controls.Remove( content );
			content.Dispose();
			this.AdjustControls();
		}

		/// <summary>
		/// The inner panel is sized first, since the root takes its size from the ContentsPanel it
		/// holds.
		/// </summary>
		protected void AdjustControls() {
			this.AdjustControl( this.ContentsPanel );
			this.AdjustControl( this.Root );
		}

		/// <summary>
		/// With a margin of 3, children of height 20 and 30 get tops 3 and 26, and the parent gets
		/// height 59. The width is the widest child, but at least 50, plus the margin.
		/// </summary>
		private void AdjustControl( Control control, int margin = Margin ) {
			// 子要素の左, 上, 下を設定
			var top = margin;
			foreach ( Control child in control.Controls ) {
				child.Left = margin;
				child.Top = top;
				top += child.Height + margin;
			}
			control.Height = top;

			// 最大の幅を求める
			var width = 50;
			foreach ( Control child in control.Controls ) {
				if ( width < child.Width ) {
					width = child.Width;
				}
			}
			control.Width = width + margin;
		}
	}
}
