/*
 * Command-line entry point that collects rule-set files from its positional arguments and, with an
 * "all" switch, from the host's rule-sets directory. It deserializes each file from XML and runs
 * each through one RuleSetRunner, in preview mode when a "p" switch is present and move mode
 * otherwise. SetUp must create HostHelper before Work, because loading and the "all" directory
 * depend on it; TearDown runs after the try block in both outcomes.
 */
using System;
using System.Collections.Generic;
using System.IO;
using Mozzarella.Utility;
using Velnelia;
using Velnelia.IO;
using Yaowi.Common.Serialization;

namespace FileArrangement.CommandLine
{
    internal class Program
    {
        /// <summary>
        /// Shared by SetUp, TearDown, LoadRuleSets and CreateRuleSetFileList.
        /// </summary>
        private static HostHelper HostHelper;

        private static void Main(string[] args)
        {
            try
            {
                SetUp();
                Work(args);
            }
            catch (Exception ex)
            {
                // Any exception escaping setup or work lands here, printing its message and an
                // abort notice.
                Console.WriteLine(ex.Message);
                Console.WriteLine("エラーにより中止しました");
            }

            TearDown();
        }

        private static void TearDown()
        {
            HostHelper.TearDown();
        }

        private static void SetUp()
        {
            HostHelper = new HostHelper();
            HostHelper.SetUp();
        }

        private static void Work(string[] args)
        {
            var commandLine = new Arguments(args);

            var ruleSetFiles = CreateRuleSetFileList(commandLine);
            var ruleSetList = LoadRuleSets(ruleSetFiles);

            // Both modes write their messages through a console output.
            IRuleSetRunnerMode mode;
            if (IsPreviewMode(commandLine))
            {
                mode = new PreviewMode(new ConsoleMessageOutput());
            }
            else
            {
                mode = new MoveMode(new ConsoleMessageOutput());
            }

            var runner = new RuleSetRunner(mode);
            // Rule sets run in file-list order, with a blank line after each run's output.
            foreach (var ruleSet in ruleSetList)
            {
                runner.Run(ruleSet);
                Console.WriteLine();
            }
        }

        private static RuleSet[] LoadRuleSets(IEnumerable<string> ruleSetFiles)
        {
            var deserializer = HostHelper.GetXmlDeserializer();

            var ruleSetList = new List<RuleSet>();
            foreach (var ruleSetFile in ruleSetFiles)
            {
                try
                {
                    // A file that fails to load is reported by path and skipped, so the result can
                    // be shorter than the input, or empty.
                    var ruleSet = (RuleSet )deserializer.Deserialize(ruleSetFile);
                    ruleSetList.Add(ruleSet);
                }
                catch (Exception)
                {
                    Console.WriteLine(string.Format("読み込み失敗: {0}", ruleSetFile));
                }
            }

            return ruleSetList.ToArray();
        }

        private static bool IsPreviewMode(Arguments commandLine)
        {
            // Only the switch's presence matters, not its value.
            if (commandLine["p"] != null)
            {
                return true;
            }

            return false;
        }

        private static string[] CreateRuleSetFileList(Arguments commandLine)
        {
            var list = new List<string>();
            // Directories are searched recursively for rule-set files, while a plain file path is
            // added whatever its extension; missing paths are reported and skipped.
            foreach(var path in commandLine.AnonParams )
            {
                if (FileUtils.FileOrDirectoryExists(path))
                {
                    if (Directory.Exists(path))
                    {
                        AddRuleSetFilesToFileListFromDirectory(list, path);
                    }
                    else
                    {
                        AddRuleSetFileToFileList(list, path);
                    }
                }
                else
                {
                    Console.WriteLine(path + "が見つかりません");
                }
            }

            // These are appended after the explicit paths; duplicates are dropped only on an exact
            // string match.
            if (commandLine["all"] != null)
            {
                AddRuleSetFilesToFileListFromDirectory(list, HostHelper.RuleSetsDirectory);
            }

            return list.ToArray();
        }

        private static void AddRuleSetFileToFileList(ICollection<string> list, string path)
        {
            // 重複したものは追加しない
            if (!list.Contains(path))
            {
                list.Add(path);
            }
        }

        private static void AddRuleSetFilesToFileListFromDirectory(ICollection<string> list, string path)
        {
            var ruleSetFilesPattern = "*.fars";
            // SearchOption.AllDirectories includes every subdirectory's .fars files.
            var ruleSetFiles = Directory.GetFiles(path, ruleSetFilesPattern, SearchOption.AllDirectories);
            foreach (var ruleSetFile in ruleSetFiles)
            {
                AddRuleSetFileToFileList(list, ruleSetFile);
            }
        }
    }
}
