/*
 * What one Run produced. It holds the matched file pairs and the directories reported as created,
 * both lazily created lists. The runner also reads both lists during the run to skip files and
 * directories it has already handled.
 */
using System.Collections.Generic;

namespace FileArrangement
{
	public class RunResult
	{
		private List<string> CreatedDirectoriesStore = null;

		private List<ProcessResult> ProcessResultsStore = null;

		public List<ProcessResult> ProcessResults
		{
			get
			{
				if (ProcessResultsStore == null)
				{
					ProcessResultsStore = new List<ProcessResult>();
				}
				return ProcessResultsStore;
			}
			set
			{
				ProcessResultsStore = value;
			}
		}

		public List<string> CreatedDirectories
		{
			get
			{
				if (CreatedDirectoriesStore == null)
				{
					CreatedDirectoriesStore = new List<string>();
				}
				return CreatedDirectoriesStore;
			}
			set
			{
				CreatedDirectoriesStore = value;
			}
		}
	}
}
