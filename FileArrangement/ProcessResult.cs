/*
 * One source and destination pair recorded per matched file. RuleSetRunner compares Source to skip
 * files already handled in the same run.
 */
namespace FileArrangement
{
	public class ProcessResult
	{
		public string Source { get; set; }

		public string Destination { get; set; }
	}
}
