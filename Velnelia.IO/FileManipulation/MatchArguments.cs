/*
 * Immutable pair of source and destination paths passed to conditions for testing.
 */
namespace Velnelia.IO.FileManipulation {

	public class MatchArguments {
		private readonly string DestinationStore = string.Empty;
		private readonly string SourceStore = string.Empty;

		/// <summary>
		/// The field initializers are overwritten here, so a null argument stays null.
		/// </summary>
		public MatchArguments(string source, string destination) {
			this.SourceStore = source;
			this.DestinationStore = destination;
		}

		public string Source {
			get {
				return this.SourceStore;
			}
		}
		public string Destination {
			get {
				return this.DestinationStore;
			}
		}
	}
}
