/*
 * Data for the stage before a file is handled. An effect may rewrite DestinationDirectory or set
 * Cancel, while Source stays fixed.
 */
using Velnelia;

namespace FileArrangement.Plugins {
	public class RunningWithFileArguments : EffectArguments {
		public RunningWithFileArguments( IMessageOutput output, bool previewMode, string source, string destinationDirectory )
			: base( output, previewMode ) {
			this.Source = source;
			this.DestinationDirectory = destinationDirectory;
		}

		public bool Cancel { get; set; }
		public string Source { get; private set; }
		public string DestinationDirectory { get; set; }
	}
}
