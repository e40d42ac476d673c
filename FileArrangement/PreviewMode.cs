/*
 * Dry-run counterpart of MoveMode. It reports the directory creations and moves a run would
 * perform without touching the file system. Because no directory is created, RuleSetRunner relies
 * on RunResult.CreatedDirectories to avoid reporting the same directory again for each file.
 */
using System;
using System.Reflection;
using log4net;
using Velnelia.IO;
using Velnelia;

namespace FileArrangement
{
	public class PreviewMode : IRuleSetRunnerMode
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

		public PreviewMode(IMessageOutput output)
		{
			LogStore = LogManager.GetLogger(MethodBase.GetCurrentMethod().DeclaringType);

			Output = output;
		}

		public void CreateDirectory(string path)
		{
			string message = string.Format("ディレクトリの作成: {0}", PathUtils.DoubleQuotString(path));
			Output.WriteLine(message);
			// Directory messages are logged at Debug level, while move messages below are logged
			// at Info.
			Log.Debug(message);
		}

		public void Process(string source, string destination)
		{
			string message = string.Format("{0} -> {1}", PathUtils.DoubleQuotString(source), PathUtils.DoubleQuotString(destination));
			Output.WriteLine(message);
			Log.Info(message);
		}

		public void Running(RuleSet ruleSet)
		{
			Output.WriteLine(string.Format("プレビュー開始: {0}", ruleSet.Name));
		}

		public void Ran(RuleSet ruleSet, RunResult runResult)
		{
			// In preview mode this count is the number of files that would be moved.
			Output.WriteLine(string.Format("処理予定エントリ数: {0}", runResult.ProcessResults.Count));
			Output.WriteLine(string.Format("プレビュー終了: {0}", ruleSet.Name));
		}
	}
}
