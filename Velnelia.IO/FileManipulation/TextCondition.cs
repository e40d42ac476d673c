/*
 * Base for text conditions: it picks which form of the source path to test and hands that string
 * to the subclass's matcher. The destination path is not consulted.
 */
namespace Velnelia.IO.FileManipulation {
	using System;
	using System.IO;

	[Serializable]
	public abstract class TextCondition: ICondition {
		private string PatternStore;
		public string Pattern {
			get {
				if(PatternStore == null) {
					PatternStore = string.Empty;
				}
				return PatternStore;
			}
			set {
				PatternStore = value;
			}
		}
		public bool IgnoreCase { get; set; }
		public bool OnlyNameMatching { get; set; }

		public bool IsMatch(MatchArguments arguments) {
			string target;
			// For a source of C:\data\report.txt, name matching tests report.txt; otherwise the
			// full path is tested, with a relative source resolved against the current directory.
			if(OnlyNameMatching) {
				target = PathUtils.GetName(arguments.Source);
			}
			else {
				target = Path.GetFullPath(arguments.Source);
			}
			return IsMatch(target);
		}
		protected abstract bool IsMatch(string target);
		public abstract ICondition Clone();

		/// <summary>
		/// Defaults are case-insensitive matching on the name only.
		/// </summary>
		protected TextCondition() {
			this.IgnoreCase = true;
			this.OnlyNameMatching = true;
		}
	}
}
