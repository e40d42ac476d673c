/*
 * Combines child conditions with logical OR.
 */
namespace Velnelia.IO.FileManipulation {
	using System;

	[Serializable]
	public class OrCondition: ComplexCondition {
		public override bool IsMatch(MatchArguments arguments) {
			// Returns true at the first matching child; an empty OR falls through to false.
			foreach(ICondition condition in this) {
				if(condition.IsMatch(arguments)) {
					return true;
				}
			}
			return false;
		}

		/// <summary>
		/// Each child is cloned for an independent copy.
		/// </summary>
		public override ICondition Clone() {
			ComplexCondition answer = new OrCondition();
			foreach(ICondition condition in this) {
				answer.Add(condition.Clone());
			}
			return answer;
		}
	}
}
