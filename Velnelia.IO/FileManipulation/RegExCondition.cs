/*
 * Matches when the pattern, read as a regular expression, finds a match anywhere in the target.
 */
namespace Velnelia.IO.FileManipulation {
	using System;
	using System.Text.RegularExpressions;

	[Serializable]
	public class RegExCondition: TextCondition {

		public override ICondition Clone() {
			return (ICondition) this.MemberwiseClone();
		}

		/// <summary>
		/// The pattern is parsed on every call, and an invalid pattern throws from Regex.IsMatch.
		/// </summary>
		protected override bool IsMatch(string target) {
			RegexOptions options = RegexOptions.None;
			if(this.IgnoreCase) {
				options = RegexOptions.IgnoreCase;
			}
			return Regex.IsMatch(target, this.Pattern, options);
		}
	}
}
