/*
 * A condition that never matches, whatever the paths; clones are fresh instances since it holds no
 * state.
 */
namespace Velnelia.IO.FileManipulation {
	using System;

	[Serializable]
	public class FalseCondition: ICondition {
		#region ICondition メンバ

		public bool IsMatch(MatchArguments arguments) {
			return false;
		}

		public ICondition Clone() {
			return new FalseCondition();
		}

		#endregion
	}
}
