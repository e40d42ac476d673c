/*
 * Checks the command-line program end to end. Each test copies the built bin folder, without its
 * RuleSets, into a TestFolder, writes a rule set there, and runs FileArrangementCui.exe under mono
 * with the copy as the working directory. It then asserts on standard output and on the files that
 * moved.
 */
using System.Diagnostics;
using System.IO;
using Velnelia.IO.FileManipulation;
using Xunit;

namespace FileArrangement.Tests
{
    /// <summary>Runs FileArrangementCui.exe from a copy of the program folder, as a user would.</summary>
    public class CommandLineTests
    {
        private static string CopyProgramFolder(TestFolder folder)
        {
            // The bin folder is taken to be three levels above the test binaries.
            string built = Path.GetFullPath(Path.Combine(System.AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "bin"));
            string app = Path.Combine(folder.Root, "app");
            foreach (string file in Directory.GetFiles(built, "*.*", SearchOption.AllDirectories))
            {
                // The extra 1 strips the path separator that follows the bin folder.
                string relative = file.Substring(built.Length + 1);
                // Any relative path starting with "RuleSets" is skipped, and an empty RuleSets
                // folder is made below instead, so rule sets already in bin never reach the copy.
                if (relative.StartsWith("RuleSets")) continue;
                Directory.CreateDirectory(Path.GetDirectoryName(Path.Combine(app, relative)));
                File.Copy(file, Path.Combine(app, relative));
            }
            Directory.CreateDirectory(Path.Combine(app, "RuleSets"));
            return app;
        }

        private static string RunProgram(string app, string arguments)
        {
            ProcessStartInfo info = new ProcessStartInfo("mono", "FileArrangementCui.exe " + arguments)
            {
                WorkingDirectory = app,
                UseShellExecute = false,
                RedirectStandardOutput = true,
            };
            using (Process process = Process.Start(info))
            {
                // Output is read to the end before WaitForExit, so a full output pipe cannot stall
                // the child process while the test waits. Standard error is not captured.
                string output = process.StandardOutput.ReadToEnd();
                process.WaitForExit();
                return output;
            }
        }

        private static string SaveRuleSet(TestFolder folder, string app, string name)
        {
            // The rule moves files ending in .txt, and FileNameElementsMacroEffect fills <name>
            // and <ext>, so a.txt becomes moved_a.txt.
            RuleSet ruleSet = folder.RuleSet(new RegExCondition { Pattern = @"\.txt$" }, "moved_<name><ext>",
                new Plugins.Common.FileNameElementsMacroEffect());
            new HostHelper().GetXmlSerializer().Serialize(ruleSet, Path.Combine(app, "RuleSets", name + ".fars"));
            // The returned path is relative to the app folder, which RunProgram uses as the
            // working directory.
            return "./RuleSets/" + name + ".fars";
        }

        [Fact]
        public void RuleSetFileMovesMatchingFiles()
        {
            using (TestFolder folder = new TestFolder())
            {
                string app = CopyProgramFolder(folder);
                folder.Write(folder.Source, "a.txt", "a");
                folder.Write(folder.Source, "b.log", "b");

                string output = RunProgram(app, SaveRuleSet(folder, app, "set"));

                Assert.True(File.Exists(Path.Combine(folder.Destination, "moved_a.txt")), output);
                Assert.False(File.Exists(Path.Combine(folder.Source, "a.txt")));
                // b.log does not match the pattern, so it stays and only one entry is counted.
                Assert.True(File.Exists(Path.Combine(folder.Source, "b.log")));
                Assert.Contains("処理エントリ数: 1", output);
            }
        }

        [Fact]
        public void PreviewMovesNothingAndPrintsThePlan()
        {
            using (TestFolder folder = new TestFolder())
            {
                string app = CopyProgramFolder(folder);
                string source = folder.Write(folder.Source, "a.txt", "a");

                string output = RunProgram(app, "-p " + SaveRuleSet(folder, app, "set"));

                Assert.Contains("プレビュー開始: set", output);
                Assert.Contains("\"" + source + "\" -> \"" + Path.Combine(folder.Destination, "moved_a.txt") + "\"", output);
                Assert.True(File.Exists(source));
                Assert.Empty(Directory.GetFiles(folder.Destination));
            }
        }

        [Fact]
        public void AllTakesTheRuleSetsInTheRuleSetsFolder()
        {
            using (TestFolder folder = new TestFolder())
            {
                string app = CopyProgramFolder(folder);
                folder.Write(folder.Source, "a.txt", "a");
                SaveRuleSet(folder, app, "first");
                SaveRuleSet(folder, app, "second");

                string output = RunProgram(app, "-p --all");

                // The name checked is the one held inside the RuleSet object, not the file names
                // first and second. Counting "プレビュー終了" proves that both files in RuleSets were
                // previewed.
                Assert.Contains("プレビュー開始: set", output);
                Assert.Equal(2, output.Split(new[] { "プレビュー終了" }, System.StringSplitOptions.None).Length - 1);
            }
        }

        [Fact]
        public void MissingPathAndUnreadableFileAreReported()
        {
            using (TestFolder folder = new TestFolder())
            {
                string app = CopyProgramFolder(folder);
                File.WriteAllText(Path.Combine(app, "broken.fars"), "not xml");

                // Both bad paths are given in one run. Both messages are expected, so the first
                // failure must not stop the second.
                string output = RunProgram(app, "-p nothere.fars ./broken.fars");

                Assert.Contains("nothere.farsが見つかりません", output);
                Assert.Contains("読み込み失敗: ./broken.fars", output);
            }
        }
    }
}
