/*
 * Executes a RuleSet through an IRuleSetRunnerMode that either moves files or only reports them.
 * Run walks each source folder, and within it each rule, and within that each file: top level
 * only, or recursive for FilesRecursive. For each file, effects may redirect the destination,
 * rename or cancel before the rule's condition decides. On a match, missing directories are
 * created once, the mode processes the file, and the pair is recorded in Result. Result is rebuilt
 * at the start of each Run and also serves as the record of files and directories already handled.
 * Errors are caught per rule, per file and per subdirectory, so one failure does not stop the
 * rest.
 */
using System;
using System.Collections.Generic;
using System.IO;
using Velnelia.IO;
using Velnelia;
using FileArrangement.Plugins;

namespace FileArrangement
{
	public class RuleSetRunner
	{
		public IRuleSetRunnerMode Mode { get; set; }

		/// <summary>
		/// Shared state for the current Run. It is replaced by ClearResult, so each Run returns a
		/// new object.
		/// </summary>
		private RunResult Result { get; set; }

		public RuleSetRunner(IRuleSetRunnerMode mode)
		{
			Mode = mode;
		}

		public RunResult Run(RuleSet ruleSet)
		{
			ClearResult();
			Mode.Running(ruleSet);
			foreach (string sourceDirectory in ruleSet.SourceDirectories)
			{
				DoRun(sourceDirectory, ruleSet);
			}
			Mode.Ran(ruleSet, Result);
			return Result;
		}

		/// <summary>
		/// A missing source folder is skipped silently, with no start or end messages.
		/// </summary>
		private void DoRun(string sourceDirectory, RuleSet ruleSet)
		{
			if (!Directory.Exists(sourceDirectory))
			{
				return;
			}
			foreach (Rule rule in ruleSet.Rules)
			{
				// The try covers one rule, so an invalid rule or a failing effect is reported and
				// the next rule still runs. The finally block writes the end message even after an
				// error.
				try
				{
					string message = string.Format("処理元ディレクトリ: {0},  ルール: {1} の実行開始", PathUtils.DoubleQuotString(sourceDirectory), rule.Name);
					WriteLine(message);

					RunWithRule(rule, sourceDirectory, ruleSet.TargetEntry);
				}
				catch (Exception e)
				{
					string message = string.Format("処理元ディレクトリ: {0},  ルール: {1} の実行中にエラーが発生しました", sourceDirectory, rule.Name);
					string logMessage = string.Format("ルールセット: {0}, 処理元ディレクトリ: {1},  ルール: {2} の実行中にエラーが発生しました", ruleSet.Name, PathUtils.DoubleQuotString(sourceDirectory), rule.Name);
					WriteErrorMessages(message, logMessage, e);
				}
				finally
				{
					string message = string.Format("処理元ディレクトリ: {0},  ルール: {1} の実行終了", PathUtils.DoubleQuotString(sourceDirectory), rule.Name);
					WriteLine(message);
				}
			}
		}

		/// <summary>
		/// If the file pass throws, the RanWithRule effects for this rule are skipped.
		/// </summary>
		private void RunWithRule(Rule rule, string sourceDirectory, TargetEntry targetEntry)
		{
			DoEffectsRunningWithRule(rule.Effects, rule.Name, sourceDirectory);
			DoRunWithRule(rule, sourceDirectory, targetEntry);
			DoEffectsRanWithRule(rule.Effects, rule.Name, sourceDirectory);
		}

		private void DoRunWithRule(Rule rule, string sourceDirectory, TargetEntry targetEntry)
		{
			RunArguments arguments = new RunArguments();
			arguments.SourceDirectory = sourceDirectory;
			arguments.Rule = rule;
			arguments.Output = Mode.Output;
			arguments.TargetEntry = targetEntry;

			// DoRun has already checked the folder, but this repeats the check in case it changed
			// in between.
			if (arguments.SourceDirectory == null || !Directory.Exists(arguments.SourceDirectory))
			{
				throw new ArgumentException("arguments.SourceDirectory is invalid.");
			}
			if (!arguments.Rule.IsValid())
			{
				throw new ApplicationException("arguments.Rule is invalid.");
			}

			// Adjust trims the rule object itself, so the caller's RuleSet is changed by the run.
			// The start message in DoRun has already used the untrimmed name.
			arguments.Rule.Adjust();

			RunWithDirectory(arguments, arguments.SourceDirectory);
		}

		private void DoEffectsRunningWithRule(IEnumerable<IEffect> effects, string name, string sourceDirectory)
		{
			// Effects are told the run is a preview only when Mode is a PreviewMode or derives
			// from it. Any other mode counts as a real run.
			RunningWithRuleArguments arguments = new RunningWithRuleArguments(Mode.Output, Mode is PreviewMode, name, sourceDirectory);
			foreach (IEffect effect in effects)
			{
				effect.RunningWithRule(arguments);
			}
		}

		private void DoEffectsRanWithRule(IEnumerable<IEffect> effects, string name, string sourceDirectory)
		{
			RanWithRuleArguments arguments = new RanWithRuleArguments(Mode.Output, Mode is PreviewMode, name, sourceDirectory);

			foreach (IEffect effect in effects)
			{
				effect.RanWithRule(arguments);
			}
		}

		private void ClearResult()
		{
			Result = new RunResult();
		}

		/// <summary>
		/// Each file in this folder is handled before its subfolders are listed. A failure on one
		/// file is reported and the loop continues with the next.
		/// </summary>
		private void RunWithDirectory(RunArguments arguments, string directoryPath)
		{
			string[] files = Directory.GetFiles(directoryPath);
			foreach (string file in files)
			{
				try
				{
					RunWithFile(arguments, file);
				}
				catch (Exception e)
				{
					string message = string.Format("エラー: {0}", PathUtils.DoubleQuotString(file));
					string logMessage = string.Format("Source: {0}", PathUtils.DoubleQuotString(file));
					WriteErrorMessages(message, logMessage, e);
				}

			}
			// If the folder disappeared while its files were handled, its subfolders are not
			// scanned.
			if (!Directory.Exists(directoryPath))
			{
				return;
			}

			// Only FilesRecursive descends. Files, or any other value, stops at the top level.
			switch (arguments.TargetEntry)
			{
				case TargetEntry.FilesRecursive:

					string[] directories = Directory.GetDirectories(directoryPath);
					foreach (string directory in directories)
					{
						try
						{
							RunWithDirectory(arguments, directory);
						}
						catch (Exception e)
						{
							string message = string.Format("エラー: {0}", PathUtils.DoubleQuotString(directory));
							string logMessage = string.Format("SourceDirectory: {0}", PathUtils.DoubleQuotString(directory));
							WriteErrorMessages(message, logMessage, e);
						}

					}
					break;
			}
		}

		/// <summary>
		/// Steps run in a fixed order. First the duplicate check, then destination effects that may
		/// cancel, then naming. Naming effects may also cancel, and then the condition decides.
		/// Only a matched file creates directories, is processed and is recorded. Because the
		/// duplicate check reads Result, a file matched by the first rule is skipped by every later
		/// rule in the same run, so earlier rules take priority.
		/// </summary>
		private void RunWithFile(RunArguments arguments, string source)
		{
			if (HasProcessed(source))
			{
				return;
			}

			bool cancel = false;

			string destinationDirectory = arguments.Rule.Destination;
			DoEffectsRunningWithFile(arguments.Rule.Effects, source, ref destinationDirectory, ref cancel);
			if (cancel)
			{
				return;
			}

			// The condition is tested against the final destination path, after effects have
			// changed the folder and the name.
			string newName = GetNewName(source, arguments.Rule.NewNamePattern);
			DoEffectsConditionMatching(arguments.Rule.Effects, source, destinationDirectory, ref newName, ref cancel);
			if (cancel)
			{
				return;
			}

			string destination = PathUtils.Combine(destinationDirectory, newName);
			Velnelia.IO.FileManipulation.MatchArguments matchArguments = new Velnelia.IO.FileManipulation.MatchArguments(source, destination);
			if (!arguments.Rule.Condition.IsMatch(matchArguments))
			{
				return;
			}

			CreateDirectory(destinationDirectory);

			Mode.Process(source, destination);

			Result.ProcessResults.Add(new ProcessResult() { Source = source, Destination = destination });
			DoEffectsRanWithFile(arguments.Rule.Effects, source, destination);
		}

		/// <summary>
		/// Linear scan with ordinal string equality, so the same file reached through a path
		/// spelled differently is not treated as processed.
		/// </summary>
		private bool HasProcessed(string fileName)
		{
			foreach (ProcessResult processResult in Result.ProcessResults)
			{
				if (processResult.Source == fileName)
				{
					return true;
				}
			}
			return false;
		}

		/// <summary>
		/// In preview mode nothing is created, so Directory.Exists keeps returning false. The
		/// CreatedDirectories check is what stops the same directory from being reported for each
		/// later file.
		/// </summary>
		private void CreateDirectory(string destinationDirectory)
		{
			if (Directory.Exists(destinationDirectory))
			{
				return;
			}

			IList<string> unExistsDirectories = PathUtils.GetUnExistsDirectories(destinationDirectory);
			foreach (string directory in unExistsDirectories)
			{
				if (!Result.CreatedDirectories.Contains(directory))
				{
					DoCreateDirectory(directory);
				}
			}
		}

		private void DoCreateDirectory(string directory)
		{
			Mode.CreateDirectory(directory);

			Result.CreatedDirectories.Add(directory);
		}

		/// <summary>
		/// A pattern that is not blank is returned untrimmed and used as the whole file name. With
		/// pattern "a.txt", every matched file would target Destination\a.txt unless an effect
		/// renames it.
		/// </summary>
		private string GetNewName(string source, string newNamePattern)
		{
			if (newNamePattern.Trim() == string.Empty)
			{
				return PathUtils.GetName(source);
			}
			return newNamePattern;
		}

		/// <summary>
		/// One arguments object is shared by all effects, so each effect sees the
		/// DestinationDirectory left by the one before it. The first cancel stops the loop, and the
		/// changed directory is then not copied back.
		/// </summary>
		private void DoEffectsRunningWithFile(IEnumerable<IEffect> effects, string source, ref string destinationDirectory, ref bool cancel)
		{
			RunningWithFileArguments arguments = new RunningWithFileArguments(Mode.Output, Mode is PreviewMode, source, destinationDirectory);
			foreach (IEffect effect in effects)
			{
				effect.RunningWithFile(arguments);
				if (arguments.Cancel)
				{
					cancel = arguments.Cancel;
					return;
				}
			}
			destinationDirectory = arguments.DestinationDirectory;
		}

		/// <summary>
		/// Works like DoEffectsRunningWithFile, but the value that effects can change and that is
		/// passed back is NewName.
		/// </summary>
		private void DoEffectsConditionMatching(IEnumerable<IEffect> effects, string source, string destinationDirectory, ref string newName, ref bool cancel)
		{
			ConditionMatchingArguments arguments = new ConditionMatchingArguments(Mode.Output, Mode is PreviewMode, source, destinationDirectory, newName);
			foreach (IEffect effect in effects)
			{
				effect.ConditionMatching(arguments);
				if (arguments.Cancel)
				{
					cancel = arguments.Cancel;
					return;
				}
			}
			newName = arguments.NewName;
		}

		private void DoEffectsRanWithFile(IEnumerable<IEffect> effects, string source, string destination)
		{
			RanWithFileArguments arguments = new RanWithFileArguments(Mode.Output, Mode is PreviewMode, source, destination);
			foreach (IEffect effect in effects)
			{
				effect.RanWithFile(arguments);
			}
		}

		private void WriteLine(string message)
		{
			Mode.Output.WriteLine(message);
		}

		/// <summary>
		/// The user sees the short message, the exception text and the stack trace. The log
		/// receives logMessage, which has more context, together with the exception at Error level.
		/// </summary>
		private void WriteErrorMessages(string message, string logMessage, Exception e)
		{
			WriteLine(message);
			WriteLine("エラーメッセージ:");
			WriteLine(e.Message);
			WriteLine("スタックトレース:");
			WriteLine(e.StackTrace);

			Mode.Log.Error(logMessage, e);
		}
	}

	/// <summary>
	/// Strategy used by RuleSetRunner. Running is called once before any source folder and Ran once
	/// after all of them. CreateDirectory is called once per missing directory per run, and Process
	/// once per matched file.
	/// </summary>
	public interface IRuleSetRunnerMode
	{
		IMessageOutput Output { get; set; }

		log4net.ILog Log { get; }

		void CreateDirectory(string path);

		void Process(string source, string destination);

		void Running(RuleSet ruleSet);

		void Ran(RuleSet ruleSet, RunResult runResult);
	}

	/// <summary>
	/// Chooses whether RuleSetRunner scans only the files directly in each source folder or also
	/// every subfolder.
	/// </summary>
	public enum TargetEntry
	{
		Files,
		FilesRecursive,
	}
}
