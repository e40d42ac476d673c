/*
 * Runs MainForm against rule-set files written into the RuleSets folder next to the test binaries
 * and checks what a user sees after each menu or tool-strip click. Each test instance gets its own
 * temp directory, and the constructor wipes RuleSets so that every form opens only the sets its
 * own test saved. Rule sets are serialized with the host's XML serializer, the form reads them
 * when it opens, and results are read from the information text box after its timer handler has
 * been called by reflection. The registration test works on the real HKEY_CLASSES_ROOT.
 */
using System;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using Microsoft.Win32;
using Velnelia.IO;
using Velnelia.IO.FileManipulation;
using Velnelia.Windows.Forms;
using Xunit;
using static FileArrangement.App.Tests.Window;

namespace FileArrangement.App.Tests
{
    public class MainFormTests : IDisposable
    {
        /// <summary>
        /// xUnit builds a new instance for each test, so each test gets a fresh temp folder, and
        /// Dispose removes it.
        /// </summary>
        private readonly string Temp = TempDirectory();

        public MainFormTests()
        {
            // Deleting RuleSets here matters because Dispose does not clear it, and rule-set files
            // left by an earlier test would otherwise load into the next MainForm.
            if (Directory.Exists(RuleSetsDirectory)) Directory.Delete(RuleSetsDirectory, true);
        }

        public void Dispose()
        {
            Directory.Delete(Temp, true);
        }

        /// <summary>
        /// Writes RuleSets/name.fars holding one rule, "txt", which moves files whose name contains
        /// ".txt" from name-src to name-dst. It returns the source folder so the test can put files
        /// in it.
        /// </summary>
        private string SaveRuleSet(string name)
        {
            string source = Path.Combine(Temp, name + "-src"), destination = Path.Combine(Temp, name + "-dst");
            Directory.CreateDirectory(source);
            Directory.CreateDirectory(destination);
            RuleSet ruleSet = new RuleSet { Name = name };
            ruleSet.SourceDirectories.Add(source);
            ruleSet.Rules.Add(new Rule { Name = "txt", Destination = destination, Condition = new NormalTextCondition { Pattern = ".txt" } });
            Directory.CreateDirectory(RuleSetsDirectory);
            new HostHelper().GetXmlSerializer().Serialize(ruleSet, Path.Combine(RuleSetsDirectory, name + ".fars"));
            return source;
        }

        private static MainForm Open()
        {
            MainForm form = new MainForm();
            form.Show();
            return form;
        }

        private static string Information(MainForm form)
        {
            // The handler is called directly so the text box shows the latest messages at once,
            // without waiting for the timer to fire.
            Call(form, "InformationUpdateTimer_Tick", form, EventArgs.Empty);
            return Field<LabeledTextBox>(form, "InformationLabeledTextBox").TextBox.Text;
        }

        private static void Click(MainForm form, string item)
        {
            Field<ToolStripItem>(form, item).PerformClick();
        }

        [Fact]
        public void PreviewListsAndExecuteMovesTheSelectedRuleSet()
        {
            string source = SaveRuleSet("photos");
            File.WriteAllText(Path.Combine(source, "a.txt"), "a");
            using (MainForm form = Open())
            {
                Click(form, "PreviewToolStripButton");
                // Preview only reports its plan, so the file must still be in the source folder
                // afterwards.
                Assert.Contains("プレビュー開始: photos", Information(form));
                Assert.True(File.Exists(Path.Combine(source, "a.txt")));

                Click(form, "ExecuteToolStripButton");
                // Only a.txt matches, so one entry is processed and the file ends up in
                // photos-dst.
                Assert.Contains("処理エントリ数: 1", Information(form));
                Assert.True(File.Exists(Path.Combine(Temp, "photos-dst", "a.txt")));
                Assert.False(File.Exists(Path.Combine(source, "a.txt")));
            }
        }

        [Fact]
        public void UndoMovesTheFilesBack()
        {
            string source = SaveRuleSet("photos");
            File.WriteAllText(Path.Combine(source, "a.txt"), "a");
            using (MainForm form = Open())
            {
                Click(form, "UndoToolStripButton");
                // The first undo comes before any execution, so it only reports that there is
                // nothing to undo.
                Assert.Contains("元に戻す物がありません", Information(form));

                Click(form, "ExecuteToolStripButton");
                Click(form, "UndoToolStripButton");
                Assert.True(File.Exists(Path.Combine(source, "a.txt")));
                Assert.False(File.Exists(Path.Combine(Temp, "photos-dst", "a.txt")));
            }
        }

        [Fact]
        public void FilterShowsOnlyTheMatchingRuleSetsAndSelectsTheFirst()
        {
            SaveRuleSet("alpha");
            SaveRuleSet("beta");
            using (MainForm form = Open())
            {
                FilterListBox filter = Field<LabeledFilterListBox>(form, "RuleSetInformationsLabeledFilterListBox").FilterListBox;
                ListBox list = All<ListBox>(filter).Single();
                Assert.Equal(2, list.Items.Count);

                // "ALP" finds "alpha", so the filter ignores case. The assertions also check that
                // the first remaining item becomes selected.
                filter.FilterText = "ALP";

                Assert.Equal(new[] { "alpha" }, list.Items.Cast<object>().Select(item => item.ToString()));
                Assert.Equal("alpha", filter.GetSelectedItem<EditableItemInformation<RuleSet>>().Item.Name);
            }
        }

        [Fact]
        public void NewRuleSetNameMustBeNeitherEmptyNorTaken()
        {
            SaveRuleSet("alpha");
            using (MainForm form = Open())
            {
                Assert.False((bool)Call(form, "IsValidName", ""));
                // "ALPHA" is refused while "alpha" exists, so the taken-name check ignores case.
                Assert.False((bool)Call(form, "IsValidName", "ALPHA"));
                Assert.True((bool)Call(form, "IsValidName", "gamma"));
            }
        }

        [Fact]
        public void ModifiedRuleSetsAreSavedOnCloseAndLoadAtTheNextStart()
        {
            SaveRuleSet("alpha");
            using (MainForm form = Open())
            {
                EditableItemInformation<RuleSet> info = form.RuleSetInformations.Single();
                info.Item.TargetEntry = TargetEntry.FilesRecursive;
                info.Item.Rules[0].Name = "renamed";
                // The changes are made on the object directly rather than through an editor, so
                // the Modified flag is set by hand. The test expects only flagged sets to be
                // written when the form exits.
                info.Modified = true;
                Click(form, "ExitToolStripMenuItem");
            }
            using (MainForm form = Open())
            {
                RuleSet loaded = form.RuleSetInformations.Single().Item;
                Assert.Equal(TargetEntry.FilesRecursive, loaded.TargetEntry);
                Assert.Equal("renamed", loaded.Rules[0].Name);
            }
        }

        [Fact]
        public void ExtensionIsRegisteredAndUnregisteredAndTheVersionShown()
        {
            using (MainForm form = Open())
            {
                Click(form, "RegisterExtensionToolStripMenuItem");
                Assert.Contains("関連付け完了", Information(form));
                using (RegistryKey key = Registry.ClassesRoot.OpenSubKey(@"FileArrangementRuleSetFile\shell\open\command"))
                {
                    // The open command for the rule-set file type must start the command-line
                    // program.
                    Assert.Contains("FileArrangementCui.exe", (string)key.GetValue(""));
                }

                Click(form, "UnRegisterExtensionToolStripMenuItem");
                Assert.Contains("関連付けの解除", Information(form));
                // After unregistering, the .fars key itself is gone from HKEY_CLASSES_ROOT.
                Assert.Null(Registry.ClassesRoot.OpenSubKey(".fars"));

                Click(form, "VersionToolStripMenuItem");
                Assert.Contains("1.05", Information(form));
            }
        }
    }
}
