/*
 * Combines child conditions with logical AND.
 */
namespace Velnelia.IO.FileManipulation {
	using System;

	/// <summary>
	/// AND条件を実現する。
	/// </summary>
	[Serializable]
	public class AndCondition: ComplexCondition {

		public override bool IsMatch(MatchArguments arguments) {
			// An empty AND is false rather than vacuously true.
			if(Count == 0) {
				return false;
			}
			// Stops at the first child that fails.
			foreach(ICondition condition in this) {
				if(condition.IsMatch(arguments) == false) {
					return false;
				}
			}
			return true;
		}

		/// <summary>
		/// Each child is cloned, so changes to the copy leave this tree alone.
		/// </summary>
		public override ICondition Clone() {
			ComplexCondition answer = new AndCondition();
			foreach(ICondition condition in this) {
				answer.Add(condition.Clone());
			}
			return answer;
		}
	}
}
