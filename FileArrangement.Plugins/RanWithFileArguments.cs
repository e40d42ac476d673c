/*
 * Read-only data for the stage after a file is handled: its source path and its destination path.
 */
using Velnelia;

namespace FileArrangement.Plugins {
	public class RanWithFileArguments : EffectArguments {
		public RanWithFileArguments( IMessageOutput output, bool previewMode, string source, string destination )
			: base( output, previewMode ) {
			this.Source = source;
			this.Destination = destination;
		}

		public string Source { get; private set; }
		public string Destination { get; private set; }
	}
}
