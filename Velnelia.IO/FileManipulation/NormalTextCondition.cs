/*
 * Matches when the pattern occurs as a plain substring of the target; an empty pattern matches any
 * target.
 */
namespace Velnelia.IO.FileManipulation {
	using System;

	[Serializable]
	public class NormalTextCondition: TextCondition {

		public override ICondition Clone() {
			return (ICondition) this.MemberwiseClone();
		}

		protected override bool IsMatch(string target) {
			if(this.IgnoreCase) {
				return target.ToLower().Contains(this.Pattern.ToLower());
			}
			else {
				return target.Contains(this.Pattern);
			}
		}
	}
}
