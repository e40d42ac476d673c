/*
 * A condition that always matches; clones are new instances because it holds no state.
 */
namespace Velnelia.IO.FileManipulation {
	using System;

	[Serializable]
	public class TrueCondition: ICondition {
		#region ICondition メンバ

		public bool IsMatch(MatchArguments arguments) {
			return true;
		}

		public ICondition Clone() {
			return new TrueCondition();
		}
		#endregion
	}
}
