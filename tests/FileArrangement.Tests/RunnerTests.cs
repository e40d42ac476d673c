/*
 * Exercises the rule-set runner and the rule-set XML serializer end to end against a real
 * temporary folder tree built by TestFolder. Each test creates its folder in a using block, so the
 * folder is deleted even when an assertion fails.
 */
using System.IO;
using FileArrangement.Plugins.Common;
using Velnelia.IO.FileManipulation;
using Xunit;

namespace FileArrangement.Tests
{
    public class RunnerTests
    {
        /// <summary>
        /// With an empty name pattern and a condition that matches everything, the first run uses
        /// the rule set's default target entry. It moves only top.txt and leaves sub/deep.txt in
        /// place.
        /// </summary>
        [Fact]
        public void FilesOnlyLeavesSubfoldersAndRecursiveTakesThem()
        {
            using (TestFolder folder = new TestFolder())
            {
                folder.Write(folder.Source, "top.txt", "a");
                folder.Write(Path.Combine(folder.Source, "sub"), "deep.txt", "b");
                RuleSet ruleSet = folder.RuleSet(new TrueCondition(), "");

                Assert.Single(folder.Run(ruleSet).ProcessResults);
                Assert.True(File.Exists(Path.Combine(folder.Source, "sub", "deep.txt")));

                // After switching to recursive mode, top.txt is already gone from the source. The
                // second run therefore again sees one file, deep.txt, and puts it straight into
                // the destination rather than under a sub folder.
                ruleSet.TargetEntry = TargetEntry.FilesRecursive;
                Assert.Single(folder.Run(ruleSet).ProcessResults);
                Assert.True(File.Exists(Path.Combine(folder.Destination, "deep.txt")));
            }
        }

        [Fact]
        public void RuleSetRoundTripsThroughHostHelpersSerializer()
        {
            using (TestFolder folder = new TestFolder())
            {
                HostHelper host = new HostHelper();
                host.SetUp();
                // Nests a NotCondition inside an AndCondition and adds two effects, so the round
                // trip covers nested conditions, enum values, booleans and the order of the effect
                // list.
                RuleSet ruleSet = folder.RuleSet(new AndCondition { new NotCondition { Condition = new RegExCondition { Pattern = "a", IgnoreCase = false } }, new SizeCondition { BaseValue = 5, OrAbove = true } },
                    "<name>", new SameFileNameWorkEffect { WantedFileManipulation = WantedFileManipulation.ReName, HasCheckedLastWriteTime = true }, new DateTimeMacroEffect { Format = "yy" });
                ruleSet.TargetEntry = TargetEntry.FilesRecursive;
                // The file sits under Root, so TestFolder's Dispose removes it.
                string file = Path.Combine(folder.Root, "set.fars");

                host.GetXmlSerializer().Serialize(ruleSet, file);
                RuleSet loaded = (RuleSet)host.GetXmlDeserializer().Deserialize(file);

                Assert.Equal(TargetEntry.FilesRecursive, loaded.TargetEntry);
                Assert.Equal(new[] { folder.Source }, loaded.SourceDirectories);
                Rule rule = loaded.Rules[0];
                Assert.Equal(folder.Destination, rule.Destination);
                Assert.Equal("<name>", rule.NewNamePattern);
                AndCondition and = Assert.IsType<AndCondition>(rule.Condition);
                RegExCondition regex = Assert.IsType<RegExCondition>(Assert.IsType<NotCondition>(and[0]).Condition);
                Assert.False(regex.IgnoreCase);
                Assert.Equal(5, Assert.IsType<SizeCondition>(and[1]).BaseValue);
                SameFileNameWorkEffect same = Assert.IsType<SameFileNameWorkEffect>(rule.Effects[0]);
                Assert.Equal(WantedFileManipulation.ReName, same.WantedFileManipulation);
                Assert.True(same.HasCheckedLastWriteTime);
                Assert.Equal("yy", Assert.IsType<DateTimeMacroEffect>(rule.Effects[1]).Format);
            }
        }
    }
}
