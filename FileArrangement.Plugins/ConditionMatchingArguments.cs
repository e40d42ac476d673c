/*
 * Carries the data for an effect's ConditionMatching step. Source and DestinationDirectory are
 * fixed, while the effect may change NewName or set Cancel.
 */
using Velnelia;

namespace FileArrangement.Plugins {
	public class ConditionMatchingArguments : EffectArguments {
		public ConditionMatchingArguments( IMessageOutput output, bool previewMode, string source, string destinationDirectory, string newName )
			: base( output, previewMode ) {
			this.Source = source;
			this.DestinationDirectory = destinationDirectory;
			this.NewName = newName;
		}

		public bool Cancel { get; set; }
		public string Source { get; private set; }
		public string DestinationDirectory { get; private set; }
		public string NewName { get; set; }
	}
}
