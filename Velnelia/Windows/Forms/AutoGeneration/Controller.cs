/*
 * Base of the editors in AutoGeneration: it holds the target object, builds its own control once
 * on first use, copies target values into the control with UpdateToControl and control values back
 * with UpdateToTarget, and reports through IsValidControlValues whether the control values can be
 * written.
 */
namespace Velnelia.Windows.Forms.AutoGeneration {
	using System.Windows.Forms;

	/// <summary>
	/// 対象のオブジェクトを、自身が作るコントロールで編集する。
	/// </summary>
	public abstract class Controller {
		private Control ControlStore;

		protected Controller(object target) {
			this.Target = target;
		}

		public object Target { get; private set; }

		/// <summary>
		/// 初めて参照した時に CreateControl で作り、UpdateToControl で対象の値を表示する。
		/// </summary>
		public Control Control {
			get {
				if(ControlStore == null) {
					ControlStore = this.CreateControl();
					// Runs right after CreateControl, so subclasses may rely on their controls
					// existing inside UpdateToControl.
					this.UpdateToControl();
				}
				return ControlStore;
			}
		}

		public abstract void UpdateToTarget();
		public abstract void UpdateToControl();
		public abstract bool IsValidControlValues();
		protected abstract Control CreateControl();
	}
}
