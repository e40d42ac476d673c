/*
 * Read-only data for the stage after a rule runs: the rule's name and its source directory.
 */
using Velnelia;

namespace FileArrangement.Plugins {
	public class RanWithRuleArguments : EffectArguments {
		public RanWithRuleArguments( IMessageOutput output, bool previewMode, string name, string sourceDirectory )
			: base( output, previewMode ) {
			this.Name = name;
			this.SourceDirectory = sourceDirectory;
		}

		public string Name { get; private set; }
		public string SourceDirectory { get; private set; }
	}
}
