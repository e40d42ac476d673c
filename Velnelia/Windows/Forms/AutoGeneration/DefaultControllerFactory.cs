/*
 * End of a controller factory chain: it accepts every target and shows it in a PropertyGrid. The
 * grid writes property edits straight into the target, so the controller has nothing to copy back
 * and reports every value as valid.
 */
namespace Velnelia.Windows.Forms.AutoGeneration {
	using System.Windows.Forms;

	/// <summary>
	/// 連鎖の終わり。どのオブジェクトも、その公開プロパティをプロパティグリッドで編集する。
	/// </summary>
	public class DefaultControllerFactory: ControllerFactory {
		protected override bool IsTarget(object target) {
			return true;
		}

		protected override Controller DoCreate(object target) {
			return new PropertyGridController(target);
		}

		private class PropertyGridController: Controller {
			private PropertyGrid Grid;

			public PropertyGridController(object target)
				: base(target) {
			}

			public override void UpdateToTarget() {
			}

			public override void UpdateToControl() {
				// Grid is set by CreateControl, which the base Control getter always runs before
				// this method.
				this.Grid.SelectedObject = this.Target;
			}

			public override bool IsValidControlValues() {
				return true;
			}

			protected override Control CreateControl() {
				this.Grid = new PropertyGrid { Width = 400, Height = 200, ToolbarVisible = false };
				return this.Grid;
			}
		}
	}
}
