/*
 * Chain of responsibility for controllers: Create asks each factory in turn through Next whether
 * it handles the target, and the first that does builds the controller.
 */
namespace Velnelia.Windows.Forms.AutoGeneration {
	/// <summary>
	/// 対象を扱える最初のファクトリがコントローラを作る、ファクトリの連鎖。
	/// </summary>
	public abstract class ControllerFactory {
		private ControllerFactory Next;

		/// <summary>
		/// 次のファクトリをつなぎ、そのファクトリを返す。
		/// </summary>
		public ControllerFactory SetNext(ControllerFactory next) {
			this.Next = next;
			// Returning the next factory lets a chain be built in one expression, as
			// a.SetNext(b).SetNext(c).
			return next;
		}

		public Controller Create(object target) {
			if(this.IsTarget(target)) {
				return this.DoCreate(target);
			}
			// If no factory accepts the target and Next is null, this throws
			// NullReferenceException, so a chain needs a last link such as
			// DefaultControllerFactory, which accepts everything.
			return this.Next.Create(target);
		}

		protected abstract bool IsTarget(object target);
		protected abstract Controller DoCreate(object target);
	}
}
