/*
 * Settings for one rule applied to one source folder. The runner builds them fresh for each rule
 * and passes them down the recursive folder walk.
 */
using Velnelia;

namespace FileArrangement
{
	public class RunArguments
	{
		public IMessageOutput Output { get; set; }

		public Rule Rule { get; set; }

		public string SourceDirectory { get; set; }

		public TargetEntry TargetEntry { get; set; }
	}
}
