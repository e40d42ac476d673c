/*
 * Inverts a single inner condition.
 */
namespace Velnelia.IO.FileManipulation {
	using System;

	[Serializable]
	public class NotCondition: ICondition {
		private ICondition ConditionStore;
		public ICondition Condition {
			get {
				// An unset inner condition becomes TrueCondition, so a bare NotCondition matches
				// nothing.
				if(ConditionStore == null) {
					ConditionStore = new TrueCondition();
				}
				return ConditionStore;
			}
			set {
				ConditionStore = value;
			}
		}

		#region ICondition メンバ

		public bool IsMatch(MatchArguments arguments) {
			return !(Condition.IsMatch(arguments));
		}

		/// <summary>
		/// The inner condition is cloned too, giving an independent copy.
		/// </summary>
		public ICondition Clone() {
			NotCondition answer = new NotCondition();
			answer.Condition = Condition.Clone();
			return answer;
		}
		#endregion
	}
}
