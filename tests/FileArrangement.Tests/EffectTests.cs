/*
 * Runs whole rule sets through TestFolder to check what each effect does to the destination name,
 * the destination folder and the handling of name clashes. Each case builds one rule from a
 * condition, a new-name pattern and one effect, runs it (or previews it), and asserts on the files
 * left in the source and destination folders and on the returned process results.
 */
using System;
using System.IO;
using FileArrangement.Plugins.Common;
using Velnelia.IO.FileManipulation;
using Xunit;

namespace FileArrangement.Tests
{
    public class EffectTests
    {
        [Fact]
        public void DateTimeMacroFillsNowAndCreationTimeWithItsFormat()
        {
            using (TestFolder folder = new TestFolder())
            {
                string source = folder.Write(folder.Source, "a.txt", "a");
                // The creation time is read before the run, because the run moves the source file
                // away.
                string created = File.GetCreationTime(source).ToString("yyyyMMdd");
                folder.Run(folder.RuleSet(new TrueCondition(), "<now>_<creationtime>.txt", new DateTimeMacroEffect { Format = "yyyyMMdd" }));

                Assert.True(File.Exists(Path.Combine(folder.Destination, DateTime.Now.ToString("yyyyMMdd") + "_" + created + ".txt")));
                Assert.False(File.Exists(source));
            }
        }

        [Fact]
        public void FileNameElementsMacroFillsNameAndExtension()
        {
            using (TestFolder folder = new TestFolder())
            {
                folder.Write(folder.Source, "photo.jpeg", "a");
                folder.Run(folder.RuleSet(new TrueCondition(), "<name>-copy<ext>", new FileNameElementsMacroEffect()));
                Assert.True(File.Exists(Path.Combine(folder.Destination, "photo-copy.jpeg")));
            }
        }

        [Fact]
        public void RegExMacroFillsGroupsInFolderAndNameAndCancelsWithoutMatch()
        {
            using (TestFolder folder = new TestFolder())
            {
                folder.Write(folder.Source, "2024-05_trip.jpg", "a");
                folder.Write(folder.Source, "other.jpg", "b");
                Directory.CreateDirectory(Path.Combine(folder.Destination, "2024"));
                // For 2024-05_trip.jpg, group 1 is 2024 and group 2 is 05, so the file should
                // arrive as 2024/05.jpg. other.jpg does not match, so it is cancelled and stays in
                // the source folder.
                RuleSet ruleSet = folder.RuleSet(new TrueCondition(), "<2>.jpg", new RegExMacroEffect { Pattern = @"^(\d+)-(\d+)_" });
                ruleSet.Rules[0].Destination = Path.Combine(folder.Destination, "<1>");

                RunResult result = folder.Run(ruleSet);

                // Only the matching file produces a process result.
                Assert.Single(result.ProcessResults);
                Assert.True(File.Exists(Path.Combine(folder.Destination, "2024", "05.jpg")));
                Assert.True(File.Exists(Path.Combine(folder.Source, "other.jpg")));
            }
        }

        private static RunResult RunOnSameName(TestFolder folder, SameFileNameWorkEffect effect, string sourceText, string destinationText, bool preview = false)
        {
            folder.Write(folder.Source, "a.txt", sourceText);
            folder.Write(folder.Destination, "a.txt", destinationText);
            // An empty new-name pattern keeps the name a.txt, so the source always clashes with
            // the destination file written just before.
            return folder.Run(folder.RuleSet(new TrueCondition(), "", effect), preview);
        }

        [Fact]
        public void SameNameWithOtherContentIsOverwrittenOrRenamed()
        {
            using (TestFolder folder = new TestFolder())
            {
                RunOnSameName(folder, new SameFileNameWorkEffect { WantedFileManipulation = WantedFileManipulation.None }, "new", "old");
                Assert.Equal("new", File.ReadAllText(Path.Combine(folder.Destination, "a.txt")));
            }
            using (TestFolder folder = new TestFolder())
            {
                // a[0].txt is already taken, so ReName must skip it and choose a[1].txt while the
                // existing a.txt stays untouched.
                folder.Write(folder.Destination, "a[0].txt", "taken");
                RunOnSameName(folder, new SameFileNameWorkEffect { WantedFileManipulation = WantedFileManipulation.ReName }, "new", "old");
                Assert.Equal("old", File.ReadAllText(Path.Combine(folder.Destination, "a.txt")));
                Assert.Equal("new", File.ReadAllText(Path.Combine(folder.Destination, "a[1].txt")));
            }
        }

        [Fact]
        public void SameContentIsCancelledOrItsSourceDeletedOnlyWhenMoving()
        {
            using (TestFolder folder = new TestFolder())
            {
                // The two files have the same content, so the source is unwanted: Cancel leaves it
                // in place and records no result.
                RunResult result = RunOnSameName(folder, new SameFileNameWorkEffect { UnWantedFileManipulation = UnWantedFileManipulation.Cancel }, "same", "same");
                Assert.Empty(result.ProcessResults);
                Assert.True(File.Exists(Path.Combine(folder.Source, "a.txt")));
            }
            using (TestFolder folder = new TestFolder())
            {
                // In preview, DeleteSource only reports the deletion and the source stays.
                RunOnSameName(folder, new SameFileNameWorkEffect { UnWantedFileManipulation = UnWantedFileManipulation.DeleteSource }, "same", "same", preview: true);
                Assert.True(File.Exists(Path.Combine(folder.Source, "a.txt")));
                Assert.Contains("不要ファイルの削除", folder.Messages());
            }
            using (TestFolder folder = new TestFolder())
            {
                RunResult result = RunOnSameName(folder, new SameFileNameWorkEffect { UnWantedFileManipulation = UnWantedFileManipulation.DeleteSource }, "same", "same");
                Assert.Empty(result.ProcessResults);
                Assert.False(File.Exists(Path.Combine(folder.Source, "a.txt")));
            }
        }

        [Fact]
        public void LastWriteTimeSwitchTreatsAnOlderSourceAsUnwanted()
        {
            using (TestFolder folder = new TestFolder())
            {
                folder.Write(folder.Source, "a.txt", "older");
                File.SetLastWriteTime(Path.Combine(folder.Source, "a.txt"), DateTime.Now.AddDays(-1));
                folder.Write(folder.Destination, "a.txt", "newer");
                // The source is a day older than the destination, so the last-write-time check
                // treats it as unwanted even though the two files differ, and Cancel leaves it in
                // place.
                SameFileNameWorkEffect effect = new SameFileNameWorkEffect { HasCheckedLastWriteTime = true, UnWantedFileManipulation = UnWantedFileManipulation.Cancel };

                Assert.Empty(folder.Run(folder.RuleSet(new TrueCondition(), "", effect)).ProcessResults);

                // The same effect is reused with the source now a day newer. It is moved and
                // overwrites the destination, which then holds "older".
                File.SetLastWriteTime(Path.Combine(folder.Source, "a.txt"), DateTime.Now.AddDays(1));
                Assert.Single(folder.Run(folder.RuleSet(new TrueCondition(), "", effect)).ProcessResults);
                Assert.Equal("older", File.ReadAllText(Path.Combine(folder.Destination, "a.txt")));
            }
        }
    }
}
