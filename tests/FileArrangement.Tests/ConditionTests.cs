/*
 * Checks how conditions match a single path, Report.TXT inside a Dir folder under the temp folder,
 * and that a condition tree survives binary serialization. The tests also show the switch
 * defaults: IgnoreCase and OnlyNameMatching both start as true, because leaving them unset matches
 * the name without regard to case.
 */
using System.IO;
using System.Runtime.Serialization.Formatters.Binary;
using FileArrangement.Plugins.Common;
using Velnelia.IO.FileManipulation;
using Xunit;

namespace FileArrangement.Tests
{
    public class ConditionTests
    {
        /// <summary>
        /// The mixed-case name and the upper-case extension let the case tests tell the two
        /// settings apart.
        /// </summary>
        private static readonly MatchArguments Report = new MatchArguments(Path.Combine(Path.GetTempPath(), "Dir", "Report.TXT"), "unused");

        [Fact]
        public void AndIsFalseWithoutChildrenAndNeedsAllOfThem()
        {
            // An AndCondition with no children is false, not vacuously true.
            Assert.False(new AndCondition().IsMatch(Report));
            Assert.True(new AndCondition { new TrueCondition(), new TrueCondition() }.IsMatch(Report));
            Assert.False(new AndCondition { new TrueCondition(), new FalseCondition() }.IsMatch(Report));
        }

        [Fact]
        public void OrNeedsOneChildAndNotInverts()
        {
            Assert.False(new OrCondition().IsMatch(Report));
            Assert.True(new OrCondition { new FalseCondition(), new TrueCondition() }.IsMatch(Report));
            // A NotCondition with no inner condition is false.
            Assert.False(new NotCondition().IsMatch(Report));
            Assert.True(new NotCondition { Condition = new FalseCondition() }.IsMatch(Report));
        }

        [Fact]
        public void TextConditionHonoursCaseAndNameOnlySwitches()
        {
            Assert.True(new NormalTextCondition { Pattern = "report.txt" }.IsMatch(Report));
            Assert.False(new NormalTextCondition { Pattern = "report.txt", IgnoreCase = false }.IsMatch(Report));
            // "Dir" appears only in the folder part of the path, so it matches only once
            // OnlyNameMatching is turned off.
            Assert.False(new NormalTextCondition { Pattern = "Dir" }.IsMatch(Report));
            Assert.True(new NormalTextCondition { Pattern = "Dir", OnlyNameMatching = false }.IsMatch(Report));
        }

        [Fact]
        public void RegExConditionHonoursCaseAndNameOnlySwitches()
        {
            Assert.True(new RegExCondition { Pattern = @"^report\.txt$" }.IsMatch(Report));
            Assert.False(new RegExCondition { Pattern = @"^report\.txt$", IgnoreCase = false }.IsMatch(Report));
            // The regex dot matches the path separator between Dir and Report once the full path
            // is searched.
            Assert.False(new RegExCondition { Pattern = "Dir.Report" }.IsMatch(Report));
            Assert.True(new RegExCondition { Pattern = "Dir.Report", OnlyNameMatching = false }.IsMatch(Report));
        }

        [Fact]
        public void ConditionsMarkedSerializableSurviveBinarySerialization()
        {
            BinaryFormatter formatter = new BinaryFormatter();
            using (MemoryStream stream = new MemoryStream())
            {
                formatter.Serialize(stream, new AndCondition { new RegExCondition { Pattern = @"^report\.txt$" } });
                stream.Position = 0;
                Assert.True(((ICondition)formatter.Deserialize(stream)).IsMatch(Report));
            }
        }

        [Fact]
        public void SizeConditionComparesKilobytesAboveOrBelow()
        {
            using (TestFolder folder = new TestFolder())
            {
                MatchArguments file = new MatchArguments(folder.Write(folder.Source, "f", new string('x', 2000)), "unused");
                // BaseValue 2 matches both with OrAbove true and with OrAbove false, so the
                // 2000-character file counts as equal to 2 and both directions include that
                // boundary. Three is too large and one is too small.
                Assert.True(new SizeCondition { BaseValue = 2, OrAbove = true }.IsMatch(file));
                Assert.False(new SizeCondition { BaseValue = 3, OrAbove = true }.IsMatch(file));
                Assert.True(new SizeCondition { BaseValue = 2, OrAbove = false }.IsMatch(file));
                Assert.False(new SizeCondition { BaseValue = 1, OrAbove = false }.IsMatch(file));
            }
        }
    }
}
