/*
 * Performs a run for real. CreateDirectory creates the directory, and Process moves the file with
 * FileUtils.ForceMoveFile. Each action is written to Output and logged at Info level only after
 * the file-system call returns, so a failed move throws without a message. Running and Ran bracket
 * the run with the rule set name and the count of processed entries.
 */
using System;
using System.Reflection;
using log4net;
using Velnelia.IO;
using System.IO;
using Velnelia;

namespace FileArrangement
{
	public class MoveMode : IRuleSetRunnerMode
	{
		private readonly ILog LogStore;

		public IMessageOutput Output { get; set; }

		public ILog Log
		{
			get
			{
				return LogStore;
			}
		}

		public MoveMode(IMessageOutput output)
		{
			// The logger is keyed to the declaring type of this constructor, that is, MoveMode.
			LogStore = LogManager.GetLogger(MethodBase.GetCurrentMethod().DeclaringType);

			Output = output;
		}

		public void CreateDirectory(string path)
		{
			Directory.CreateDirectory(path);

			string message = string.Format("ディレクトリの作成: {0}", PathUtils.DoubleQuotString(path));
			Output.WriteLine(message);
			Log.Info(message);
		}

		public void Process(string source, string destination)
		{
			FileUtils.ForceMoveFile(source, destination);

			string message = string.Format("{0} -> {1}", PathUtils.DoubleQuotString(source), PathUtils.DoubleQuotString(destination));
			Output.WriteLine(message);
			Log.Info(message);
		}

		public void Running(RuleSet ruleSet)
		{
			Output.WriteLine(string.Format("実行開始: {0}", ruleSet.Name));
		}

		/// <summary>
		/// The count comes from RunResult.ProcessResults, which holds one entry per matched file
		/// across all rules and source directories.
		/// </summary>
		public void Ran(RuleSet ruleSet, RunResult runResult)
		{
			Output.WriteLine(string.Format("処理エントリ数: {0}", runResult.ProcessResults.Count));
			Output.WriteLine(string.Format("実行終了: {0}", ruleSet.Name));
		}
	}
}
