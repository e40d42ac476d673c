/*
 * Main window for managing rule sets stored as ".fars" files: on Load it reads every such file in
 * the rule-set directory into RuleSetInformations and shows them in a filterable list. The user
 * can create, copy, edit, remove, preview or run the selected rule sets, and Undo reverses
 * recorded real runs by moving files back and deleting the directories those runs created. Every
 * operation reports through InformationBoard, a message queue that the timer drains into the
 * read-only information text box. Rule sets marked Modified are written back to their files when
 * the form closes. Results is the state shared between running and undoing.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.IO;
using System.Reflection;
using System.Windows.Forms;
using Velnelia.IO;
using Velnelia.Windows.Forms;
using Yaowi.Common.Serialization;

namespace FileArrangement.App
{
    public class MainForm : Form
    {
        /// <summary>
        /// Used for the "*.fars" search pattern, for building new file names and for the shell
        /// association.
        /// </summary>
        private const string Extension = ".fars";
        /// <summary>
        /// 3 * 1000 * 1000 * 10 = 30,000,000 characters; the timer clears the information box once
        /// its text grows past this.
        /// </summary>
        private const int MaxInformationTextLength = 3 * 1000 * 1000 * 10;
        /// <summary>
        /// The same file type name is passed to both register and unregister, so both address one
        /// association.
        /// </summary>
        private const string RuleSetFileType = "FileArrangementRuleSetFile";
        private readonly HostHelper HostHelperStore = new HostHelper();
        private readonly Plugins.MessageBoard InformationBoardStore = new Plugins.MessageBoard();
        /// <summary>
        /// Run results of non-preview executions in run order; Undo walks them newest first and
        /// then empties the list.
        /// </summary>
        private readonly List<RunResult> Results = new List<RunResult>();
        /// <summary>
        /// One entry per loaded or created rule set, holding its file name and Modified flag; it is
        /// the list box's source.
        /// </summary>
        private readonly EditableItemInformationCollection<RuleSet> RuleSetInformationsStore = new EditableItemInformationCollection<RuleSet>();
        /// <summary>
        /// Stays null until SetUp runs from Load, so FormHelper returns null before then.
        /// </summary>
        private FormHelper FormHelperStore;

        /// <summary>
        /// Owns the information timer, so Dispose releases it.
        /// </summary>
        private IContainer components;
        private TableLayoutPanel RootTableLayoutPanel;
        private LabeledTextBox InformationLabeledTextBox;
        private TableLayoutPanel RuleSetOperationsTableLayoutPanel;
        private MenuStrip MenuStrip1;
        private ToolStripMenuItem FileToolStripMenuItem;
        private ToolStripMenuItem ExitToolStripMenuItem;
        private ToolStripMenuItem EditToolStripMenuItem;
        private ToolStripMenuItem NewItemToolStripMenuItem;
        private Timer InformationUpdateTimer;
        private LabeledFilterListBox RuleSetInformationsLabeledFilterListBox;
        private ToolStripMenuItem CopyItemToolStripMenuItem;
        private ToolStripMenuItem EditItemToolStripMenuItem;
        private ToolStripMenuItem RemoveItemsToolStripMenuItem;
        private ToolStripMenuItem ExecuteToolStripMenuItem;
        private ToolStripMenuItem ExecuteSelectedItemsToolStripMenuItem;
        private ToolStripMenuItem PreviewSelectedItemsToolStripMenuItem;
        private ToolStripMenuItem EtcToolStripMenuItem;
        private ToolStripMenuItem ConditionListUpToolStripMenuItem;
        private ToolStripMenuItem EffectListUpToolStripMenuItem;
        private ToolStripMenuItem ToolToolStripMenuItem;
        private ToolStripMenuItem RegisterExtensionToolStripMenuItem;
        private ToolStripMenuItem UnRegisterExtensionToolStripMenuItem;
        private ToolStripMenuItem HelpToolStripMenuItem;
        private ToolStripMenuItem VersionToolStripMenuItem;
        private ToolStripMenuItem EditGeneralsToolStripMenuItem;
        private ToolStrip RuleSetOpelationsToolStrip;
        private ToolStripButton NewItemToolStripButton;
        private ToolStripButton CopyItemToolStripButton;
        private ToolStripButton EditItemToolStripButton;
        private ToolStripButton RemoveItemsToolStripButton;
        private ToolStripSeparator toolStripSeparator1;
        private ToolStripButton PreviewToolStripButton;
        private ToolStripButton ExecuteToolStripButton;
        private ToolStripMenuItem UndoToolStripMenuItem;
        private ToolStripButton UndoToolStripButton;

        public MainForm()
        {
            this.InitializeComponent();
        }

        public EditableItemInformationCollection<RuleSet> RuleSetInformations { get { return this.RuleSetInformationsStore; } }
        public HostHelper HostHelper { get { return this.HostHelperStore; } }
        public FormHelper FormHelper { get { return this.FormHelperStore; } }
        public Plugins.MessageBoard InformationBoard { get { return this.InformationBoardStore; } }

        private void MainForm_Load(object sender, EventArgs e)
        {
            this.SetUp();
        }

        /// <summary>
        /// HostHelper.SetUp runs before LoadRuleSets, which takes its directory and deserializer
        /// from HostHelper, and before FormHelper is built on it. The list box gets its source and
        /// match function only after loading, and selecting the first item comes last, once that
        /// source is set.
        /// </summary>
        private void SetUp()
        {
            // 30,010,000 is 10,000 more than MaxInformationTextLength (30,000,000).
            this.InformationLabeledTextBox.TextBox.MaxLength = 30010000;
            this.HostHelper.SetUp();
            this.LoadRuleSets();
            this.SetUpRuleSetInformationsLabeledFilterListBox();
            this.FormHelperStore = new FormHelper(this.HostHelper);
            this.SetUpIcons();
            this.SetDockStyle();
            this.RuleSetInformationsLabeledFilterListBox.FilterListBox.SelectFirstItem();
        }

        /// <summary>
        /// Replaces the designer resource images with icons from Properties.Resources, each
        /// converted with ToBitmap.
        /// </summary>
        private void SetUpIcons()
        {
            this.NewItemToolStripButton.Image = Properties.Resources.file_new_b.ToBitmap();
            this.EditItemToolStripButton.Image = Properties.Resources.file_pen_b.ToBitmap();
            this.CopyItemToolStripButton.Image = Properties.Resources.copy_b.ToBitmap();
            this.RemoveItemsToolStripButton.Image = Properties.Resources.delete_b.ToBitmap();
            this.PreviewToolStripButton.Image = Properties.Resources.note_l_g.ToBitmap();
            this.ExecuteToolStripButton.Image = Properties.Resources.note_l_b.ToBitmap();
            this.UndoToolStripButton.Image = Properties.Resources.undo_b.ToBitmap();
        }

        /// <summary>
        /// Fills every direct child of the root panel (the operations panel and the information
        /// box); the list box sits in the inner panel, so it is set separately.
        /// </summary>
        private void SetDockStyle()
        {
            foreach (Control control in this.RootTableLayoutPanel.Controls)
                control.Dock = DockStyle.Fill;
            this.RuleSetInformationsLabeledFilterListBox.Dock = DockStyle.Fill;
            this.RootTableLayoutPanel.Dock = DockStyle.Fill;
        }

        private void SetUpRuleSetInformationsLabeledFilterListBox()
        {
            this.RuleSetInformationsLabeledFilterListBox.FilterListBox.SetSource(this.RuleSetInformations);
            this.RuleSetInformationsLabeledFilterListBox.FilterListBox.IsMatchedItem = this.IsMatchedItem;
        }

        /// <summary>
        /// Case-insensitive substring match of the item's text against the filter text, e.g.
        /// "Photos" matches "pho". An empty filter matches every item, because Contains("") is
        /// true.
        /// </summary>
        private bool IsMatchedItem(object item)
        {
            return item.ToString().ToLower().Contains(this.RuleSetInformationsLabeledFilterListBox.FilterListBox.FilterText.ToLower());
        }

        private void UpdateRuleSetInformationsView()
        {
            this.RuleSetInformationsLabeledFilterListBox.FilterListBox.UpdateMatchedItems();
        }

        /// <summary>
        /// Deserializes every "*.fars" file in RuleSetsDirectory into a new entry. A file that
        /// fails is reported and skipped, and loading continues with the rest.
        /// </summary>
        private void LoadRuleSets()
        {
            XmlDeserializer deserializer = this.HostHelper.GetXmlDeserializer();
            string pattern = "*" + Extension;

            string[] fileNames = Directory.GetFiles(this.HostHelper.RuleSetsDirectory, pattern);
            foreach (string fileName in fileNames)
            {
                try
                {
                    RuleSet ruleSet = (RuleSet)deserializer.Deserialize(fileName);
                    EditableItemInformation<RuleSet> info = new EditableItemInformation<RuleSet>(ruleSet) { FileName = fileName };
                    // The stored name is replaced by the file name, e.g. "Photos.fars" gives
                    // "Photos", so the name shown and the file the entry is saved to stay aligned.
                    info.Item.Name = Path.GetFileNameWithoutExtension(fileName);
                    this.RuleSetInformations.Add(info);
                }
                catch (Exception e)
                {
                    this.InformationBoard.AddMessages(string.Format("読み込み失敗: {0}", PathUtils.DoubleQuotString(fileName)));
                    this.InformationBoard.AddMessages(e.Message);
                }
            }

            this.UpdateRuleSetInformationsView();
        }

        /// <summary>
        /// Rule sets are saved before HostHelper is torn down.
        /// </summary>
        private void TearDown()
        {
            this.SaveRuleSets();
            this.HostHelper.TearDown();
        }

        /// <summary>
        /// Writes only entries flagged Modified to their own FileName, then clears the flag so a
        /// later save skips them. New and copied entries reach disk here for the first time.
        /// </summary>
        private void SaveRuleSets()
        {
            Yaowi.Common.Serialization.XmlSerializer serializer = this.HostHelper.GetXmlSerializer();

            foreach (EditableItemInformation<RuleSet> info in this.RuleSetInformations)
            {
                if (info.Modified)
                {
                    serializer.Serialize(info.Item, info.FileName);
                    info.Modified = false;
                }
            }
        }

        private void MainForm_FormClosed(object sender, FormClosedEventArgs e)
        {
            this.TearDown();
        }

        /// <summary>
        /// Drains every queued message on each tick, so messages added anywhere appear here after
        /// the next tick.
        /// </summary>
        private void InformationUpdateTimer_Tick(object sender, EventArgs e)
        {
            string[] messages = this.InformationBoard.GetAndClearMessages();
            foreach (string message in messages)
            {
                // The check runs before each append: once the length passes 30,000,000, the next
                // message first empties the box and adds a notice line.
                if (MaxInformationTextLength < this.InformationLabeledTextBox.TextBox.TextLength)
                {
                    this.InformationLabeledTextBox.TextBox.Clear();
                    this.InformationLabeledTextBox.TextBox.AppendText("\r\nインフォメーションをクリアしました");
                }
                this.InformationLabeledTextBox.TextBox.AppendText(message + "\r\n");
            }
        }

        /// <summary>
        /// An accepted name fixes the file name. The entry is flagged Modified, so SaveRuleSets
        /// writes it on close; until then no file exists.
        /// </summary>
        private void NewItem()
        {
            string name = this.FormHelper.ShowNameInputBox("新規作成");
            if (this.IsValidName(name))
            {
                string fileName = this.CreateRuleSetFileName(name);

                RuleSet ruleSet = new RuleSet
                {
                    Name = name,
                };

                EditableItemInformation<RuleSet> info = new EditableItemInformation<RuleSet>(ruleSet) { FileName = fileName, Modified = true };
                this.RuleSetInformations.Add(info);
                this.UpdateRuleSetInformationsView();
                // With an empty filter, IsMatchedItem matches every entry, including the new one.
                this.ClearFilterText();
            }
        }

        /// <summary>
        /// Works only with exactly one selection. It proposes the source name plus a suffix, clones
        /// the rule set, renames the clone, and adds it as a new Modified entry with its own file
        /// name. The source entry is left unchanged.
        /// </summary>
        private void CopyItem()
        {
            if (!this.HasOnlyOneSelectedItem())
                return;

            EditableItemInformation<RuleSet> info = this.RuleSetInformationsLabeledFilterListBox.FilterListBox.GetSelectedItem<EditableItemInformation<RuleSet>>();

            string name = this.FormHelper.ShowNameInputBox(string.Format("{0}のコピー", info.Item.Name));
            if (this.IsValidName(name))
            {
                string fileName = this.CreateRuleSetFileName(name);

                RuleSet ruleSet = info.Item.Clone();
                ruleSet.Name = name;

                EditableItemInformation<RuleSet> newInfo = new EditableItemInformation<RuleSet>(ruleSet) { FileName = fileName, Modified = true };
                this.RuleSetInformations.Add(newInfo);
                this.UpdateRuleSetInformationsView();
                this.ClearFilterText();
            }
        }

        private void ClearFilterText()
        {
            this.RuleSetInformationsLabeledFilterListBox.FilterListBox.ClearFilterText();
        }
        
        /// <summary>
        /// e.g. "Photos" gives RuleSetsDirectory combined with "Photos.fars".
        /// </summary>
        private string CreateRuleSetFileName(string name)
        {
            return PathUtils.Combine(this.HostHelper.RuleSetsDirectory, name + Extension);
        }

        /// <summary>
        /// Rejects an empty name and any name equal, ignoring case, to an existing rule set's name,
        /// e.g. "photos" when "Photos" exists. Since the file name is built from the name, this
        /// also keeps entries from sharing one file name.
        /// </summary>
        private bool IsValidName(string name)
        {
            if (name == string.Empty)
                return false;

            foreach (EditableItemInformation<RuleSet> info in this.RuleSetInformations)
            {
                if (name.ToUpper() == info.Item.Name.ToUpper())
                    return false;
            }

            return true;
        }

        private void RuleSetInformationsLabeledFilterListBox_FilterListBox_ListBoxDoubleClick(object sender, EventArgs e)
        {
            this.EditItem();
        }

        /// <summary>
        /// Works only with exactly one selection. The dialog edits info.Item directly, and the
        /// entry is flagged for saving only when the dialog returns OK.
        /// </summary>
        private void EditItem()
        {
            if (!this.HasOnlyOneSelectedItem())
                return;

            EditableItemInformation<RuleSet> info = this.RuleSetInformationsLabeledFilterListBox.FilterListBox.GetSelectedItem<EditableItemInformation<RuleSet>>();

            using (RuleSetEditForm form = new RuleSetEditForm())
            {
                form.Target = info.Item;
                form.FormHelper = this.FormHelper;
                form.HostHelper = this.HostHelper;
                if (form.ShowDialog() == DialogResult.OK)
                    info.Modified = true;
            }
        }

        /// <summary>
        /// Zero or several selected items both give false, so Copy and Edit then do nothing.
        /// </summary>
        private bool HasOnlyOneSelectedItem()
        {
            return this.RuleSetInformationsLabeledFilterListBox.FilterListBox.GetSelectedItemsCount() == 1;
        }

        /// <summary>
        /// Does nothing when no item is selected, and removes only after the user confirms.
        /// </summary>
        private void RemoveItems()
        {
            List<EditableItemInformation<RuleSet>> removeTargets = this.RuleSetInformationsLabeledFilterListBox.FilterListBox.GetSelectedItems<EditableItemInformation<RuleSet>>();
            if (0 < removeTargets.Count)
            {
                if (this.FormHelper.ShowConfirmBox(this, "選択したアイテムを削除してよろしいですか？"))
                    this.DoRemoveItems(removeTargets);
            }
        }

        /// <summary>
        /// Each entry leaves the collection before its file is deleted. A delete failure is only
        /// reported, and the entry stays removed. File.Delete does not throw for a missing file, so
        /// never-saved entries remove cleanly.
        /// </summary>
        private void DoRemoveItems(IEnumerable<EditableItemInformation<RuleSet>> removeTargets)
        {
            foreach (EditableItemInformation<RuleSet> info in removeTargets)
            {
                this.RuleSetInformations.Remove(info);
                try
                {
                    System.IO.File.Delete(info.FileName);
                }
                catch (Exception e)
                {
                    this.InformationBoard.AddMessages(e.Message);
                }
            }
            this.UpdateRuleSetInformationsView();
            this.ClearFilterText();
        }

        private void NewItemToolStripMenuItem_Click(object sender, EventArgs e)
        {
            this.NewItem();
        }

        private void RemoveItemsToolStripMenuItem_Click(object sender, EventArgs e)
        {
            this.RemoveItems();
        }

        private void EditItemToolStripMenuItem_Click(object sender, EventArgs e)
        {
            this.EditItem();
        }

        private void CopyItemToolStripMenuItem_Click(object sender, EventArgs e)
        {
            this.CopyItem();
        }

        private void ExecuteSelectedItemsToolStripMenuItem_Click(object sender, EventArgs e)
        {
            this.ExecuteSelectedItems();
        }

        /// <summary>
        /// Real run: a MoveMode whose output goes to the information board; its results are kept
        /// for Undo.
        /// </summary>
        private void ExecuteSelectedItems()
        {
            this.ExecuteSelectedItems(new MoveMode(new Plugins.MessageBoardOutput(this.InformationBoard)));
        }

        private void PreviewSelectedItemsToolStripMenuItem_Click(object sender, EventArgs e)
        {
            this.PreviewSelectedItems();
        }

        /// <summary>
        /// Preview run: its results are not kept, so Undo never sees them.
        /// </summary>
        private void PreviewSelectedItems()
        {
            this.ExecuteSelectedItems(new PreviewMode(new Plugins.MessageBoardOutput(this.InformationBoard)));
        }

        /// <summary>
        /// Disables the form and shows a progress dialog counting from 0 to the number of selected
        /// rule sets in steps of 1. Each rule set runs in turn, and DoEvents keeps the dialog
        /// painted and lets its abort state change between runs. An exception stops the remaining
        /// rule sets, but results already added stay in Results. The finally block always closes
        /// the dialog and re-enables the form.
        /// </summary>
        private void ExecuteSelectedItems(IRuleSetRunnerMode mode)
        {
            List<EditableItemInformation<RuleSet>> selectedItems = this.RuleSetInformationsLabeledFilterListBox.FilterListBox.GetSelectedItems<EditableItemInformation<RuleSet>>();

            if (selectedItems.Count == 0)
            {
                this.InformationBoard.AddMessages("ルールセットを1つ以上選択してから実行してください");
                return;
            }

            RuleSetRunner runner = new RuleSetRunner(mode);
            AtMarkIT.Windows.Forms.WaitDialog form = new AtMarkIT.Windows.Forms.WaitDialog();
            form.Owner = this;
            form.MainMsg = "進行状況";
            form.ProgressMax = selectedItems.Count;
            form.ProgressMin = 0;
            form.ProgressStep = 1;
            form.ProgressValue = 0;
            this.Enabled = false;
            try
            {
                form.Show();
                for (int i = 0; i < selectedItems.Count; i++)
                {
                    // Abort is checked only between rule sets; a rule set already running
                    // finishes.
                    if (form.IsAborting)
                        break;

                    RuleSet ruleSet = selectedItems[i].Item;
                    form.SubMsg = string.Format("ルールセット: {0}", ruleSet.Name);
                    Application.DoEvents();

                    RunResult result = runner.Run(ruleSet);
                    if (!(mode is PreviewMode))
                        this.Results.Add(result);

                    // The empty message puts a blank line between the outputs of consecutive rule
                    // sets.
                    this.InformationBoard.AddMessages(string.Empty);
                    // e.g. after the second of five rule sets the text is "2 / 5 ".
                    form.ProgressMsg = string.Format("{0} / {1} ", i + 1, selectedItems.Count);
                    form.PerformStep();
                    Application.DoEvents();
                }

                // An aborted dialog reports the interruption. Otherwise the completion message is
                // shown and the counter text is cleared.
                if (form.DialogResult == DialogResult.Abort) form.SubMsg = "処理を中断しました。";
                else { form.SubMsg = "処理を完了しました。"; form.ProgressMsg = string.Empty; }
                Application.DoEvents();

                // Blocks the UI thread for 100 ms after the final message is pumped and before the
                // dialog is closed in finally.
                System.Threading.Thread.Sleep(100);
            }
            catch (Exception e)
            {
                this.InformationBoard.AddMessages(e.Message);
            }
            finally
            {
                this.Activate();
                form.Close();
                this.Enabled = true;
            }
        }

        private void ConditionListUpToolStripMenuItem_Click(object sender, EventArgs e)
        {
            this.FormHelper.ShowTypeInformations(this.HostHelper.ConditionTypeInformations, "条件一覧");
        }

        private void EffectListUpToolStripMenuItem_Click(object sender, EventArgs e)
        {
            this.FormHelper.ShowTypeInformations(this.HostHelper.EffectTypeInformations, "効果一覧");
        }

        private void ExitToolStripMenuItem_Click(object sender, EventArgs e)
        {
            this.Close();
        }

        /// <summary>
        /// Associates ".fars" with FileArrangementCui.exe in the directory of the executing
        /// assembly. Any failure is reported, not thrown.
        /// </summary>
        private void RegisterExtensionToolStripMenuItem_Click(object sender, EventArgs e)
        {
            try
            {
                Assembly assembly = Assembly.GetExecutingAssembly();
                DirectoryInfo parentDir = Directory.GetParent(assembly.Location);
                string commandPath = PathUtils.Combine(parentDir.FullName, "FileArrangementCui.exe");
                FileUtils.RegisterExtension(Extension, commandPath, RuleSetFileType, string.Empty);
                this.InformationBoard.AddMessages("関連付け完了");
            }
            catch (Exception ex)
            {
                this.InformationBoard.AddMessages("関連付けの失敗");
                this.InformationBoard.AddMessages(ex.Message);
            }
        }

        /// <summary>
        /// Removes the association made by the register handler, using the same extension and file
        /// type. Failures are reported.
        /// </summary>
        private void UnRegisterExtensionToolStripMenuItem_Click(object sender, EventArgs e)
        {
            try
            {
                FileUtils.UnRegisterExtension(Extension, RuleSetFileType);
                this.InformationBoard.AddMessages("関連付けの解除");
            }
            catch (Exception ex)
            {
                this.InformationBoard.AddMessages("関連付けの解除失敗");
                this.InformationBoard.AddMessages(ex.Message);
            }
        }

        private void VersionToolStripMenuItem_Click(object sender, EventArgs e)
        {
            this.InformationBoard.AddMessages("1.05");
        }

        /// <summary>
        /// Only a plain Enter opens the editor; Enter with Shift, Control or Alt is ignored.
        /// </summary>
        private void RuleSetInformationsLabeledFilterListBox_FilterListBox_ListBoxKeyDown(object sender, KeyEventArgs e)
        {
            if ((e.KeyCode == Keys.Return) && (!e.Shift) && (!e.Control) && (!e.Alt))
                this.EditItem();
        }

        /// <summary>
        /// Opens a general-settings editor on HostHelper.Generals; its dialog result is not
        /// checked.
        /// </summary>
        private void EditGeneralsToolStripMenuItem_Click(object sender, EventArgs e)
        {
            using (EditForm form = new EditForm { Text = "General" })
            {
                form.FormHelper = this.FormHelper;
                form.SetTarget(this.HostHelper.Generals);
                form.ShowDialog();
            }
        }

        private void NewItemToolStripButton_Click(object sender, EventArgs e)
        {
            this.NewItem();
        }

        private void CopyItemToolStripButton_Click(object sender, EventArgs e)
        {
            this.CopyItem();
        }

        private void EditItemToolStripButton_Click(object sender, EventArgs e)
        {
            this.EditItem();
        }

        private void RemoveItemsToolStripButton_Click(object sender, EventArgs e)
        {
            this.RemoveItems();
        }

        private void ExecuteToolStripButton_Click(object sender, EventArgs e)
        {
            this.ExecuteSelectedItems();
        }

        private void PreviewToolStripButton_Click(object sender, EventArgs e)
        {
            this.PreviewSelectedItems();
        }

        private void UndoToolStripMenuItem_Click(object sender, EventArgs e)
        {
            this.Undo();
        }

        /// <summary>
        /// Reverses every recorded run, newest first, and then clears Results. Per-file and
        /// per-directory failures are caught inside Undo(RunResult), so Results is cleared even
        /// when some of them fail. An exception caught here skips the Clear, leaving Results as it
        /// was.
        /// </summary>
        private void Undo()
        {
            if (this.Results.Count == 0)
            {
                this.InformationBoard.AddMessages("元に戻す物がありません");
                return;
            }

            this.Enabled = false;
            AtMarkIT.Windows.Forms.WaitDialog form = new AtMarkIT.Windows.Forms.WaitDialog();
            form.Owner = this;
            form.MainMsg = "進行状況";
            form.ProgressMax = 1;
            form.ProgressMin = 0;
            form.ProgressStep = 1;
            form.ProgressValue = 0;

            try
            {
                form.Show();

                this.InformationBoard.AddMessages("それなりに元に戻す開始");
                // Newest first, so chained moves unwind: if run 1 moved A to B and run 2 moved B
                // to C, C returns to B before B returns to A.
                for (int i = this.Results.Count - 1; 0 <= i; i--)
                {
                    this.Undo(this.Results[i]);
                }
                this.Results.Clear();
                this.InformationBoard.AddMessages("それなりに元に戻す終了");
                this.InformationBoard.AddMessages(string.Empty);
            }
            catch (Exception e)
            {
                this.InformationBoard.AddMessages(e.Message);
            }
            finally
            {
                form.Close();
                this.Enabled = true;
                this.Activate();
            }
        }

        /// <summary>
        /// Moves each processed file from its destination back to its source in reverse order,
        /// first recreating missing parent directories. It then deletes the directories the run
        /// created, also newest first, so a nested directory goes before its parent.
        /// Directory.Delete(path) removes only empty directories, so a directory still holding
        /// files fails and is reported. Each failure is reported and the loop continues.
        /// </summary>
        private void Undo(RunResult runResult)
        {
            for (int i = runResult.ProcessResults.Count - 1; 0 <= i; i--)
            {
                ProcessResult processResult = runResult.ProcessResults[i];
                try
                {
                    this.CreateAncestry(processResult.Source);
                    FileUtils.ForceMoveFile(processResult.Destination, processResult.Source);
                    this.InformationBoard.AddMessages(string.Format("{0} -> {1}", PathUtils.DoubleQuotString(processResult.Destination), PathUtils.DoubleQuotString(processResult.Source)));
                }
                catch (Exception e)
                {
                    this.InformationBoard.AddMessages(string.Format("ファイル移動に失敗: {0} -> {1}", PathUtils.DoubleQuotString(processResult.Destination), PathUtils.DoubleQuotString(processResult.Source)));
                    this.InformationBoard.AddMessages(e.Message);
                }
            }

            for (int i = runResult.CreatedDirectories.Count - 1; 0 <= i; i--)
            {
                string directory = runResult.CreatedDirectories[i];
                try
                {
                    System.IO.Directory.Delete(directory);
                    this.InformationBoard.AddMessages(string.Format("ディレクトリの削除: {0}", PathUtils.DoubleQuotString(directory)));
                }
                catch (Exception e)
                {
                    this.InformationBoard.AddMessages(string.Format("ディレクトリの削除に失敗: {0}", PathUtils.DoubleQuotString(directory)));
                    this.InformationBoard.AddMessages(e.Message);
                }
            }

        }

        /// <summary>
        /// Creates the missing directories above a file, in the order GetUnExistsDirectories
        /// returns them, and reports each one. These directories are not recorded in any RunResult.
        /// </summary>
        private void CreateAncestry(string fileName)
        {
            string directory = PathUtils.GetParent(fileName);
            if (!System.IO.Directory.Exists(directory))
            {
                IList<string> list = PathUtils.GetUnExistsDirectories(directory);
                foreach (string unExistsDir in list)
                {
                    System.IO.Directory.CreateDirectory(unExistsDir);
                    string message = string.Format("ディレクトリの作成: {0}", PathUtils.DoubleQuotString(unExistsDir));
                    this.InformationBoard.AddMessages(message);
                }
            }
        }

        private void UndoToolStripButton_Click(object sender, EventArgs e)
        {
            this.Undo();
        }

        /// <summary>
        /// Selecting the first match after each filter change keeps a visible item selected for
        /// Enter and the toolbar commands.
        /// </summary>
        private void RuleSetInformationsLabeledFilterListBox_FilterListBox_FilterTextChanged(object sender, EventArgs e)
        {
            this.RuleSetInformationsLabeledFilterListBox.FilterListBox.SelectFirstItem();
        }

        /// <summary>
        /// components holds the information timer, so disposing it stops the timer.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (this.components != null))
                this.components.Dispose();
            base.Dispose(disposing);
        }

        /// <summary>
        /// Builds the layout: the operations panel sits in the top 40% row and the information box
        /// in the bottom 60% row. The list box allows extended multi-selection, which Remove and
        /// Execute rely on. The timer is enabled with the default 100 ms interval. Load and
        /// FormClosed are wired here to SetUp and TearDown.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            ComponentResourceManager resources = new ComponentResourceManager(typeof(MainForm));
            this.RootTableLayoutPanel = new TableLayoutPanel();
            this.InformationLabeledTextBox = new LabeledTextBox();
            this.RuleSetOperationsTableLayoutPanel = new TableLayoutPanel();
            this.RuleSetInformationsLabeledFilterListBox = new LabeledFilterListBox();
            this.RuleSetOpelationsToolStrip = new ToolStrip();
            this.NewItemToolStripButton = new ToolStripButton();
            this.CopyItemToolStripButton = new ToolStripButton();
            this.RemoveItemsToolStripButton = new ToolStripButton();
            this.EditItemToolStripButton = new ToolStripButton();
            this.toolStripSeparator1 = new ToolStripSeparator();
            this.PreviewToolStripButton = new ToolStripButton();
            this.ExecuteToolStripButton = new ToolStripButton();
            this.UndoToolStripButton = new ToolStripButton();
            this.MenuStrip1 = new MenuStrip();
            this.FileToolStripMenuItem = new ToolStripMenuItem();
            this.ExitToolStripMenuItem = new ToolStripMenuItem();
            this.EditToolStripMenuItem = new ToolStripMenuItem();
            this.NewItemToolStripMenuItem = new ToolStripMenuItem();
            this.CopyItemToolStripMenuItem = new ToolStripMenuItem();
            this.RemoveItemsToolStripMenuItem = new ToolStripMenuItem();
            this.EditItemToolStripMenuItem = new ToolStripMenuItem();
            this.ExecuteToolStripMenuItem = new ToolStripMenuItem();
            this.PreviewSelectedItemsToolStripMenuItem = new ToolStripMenuItem();
            this.ExecuteSelectedItemsToolStripMenuItem = new ToolStripMenuItem();
            this.UndoToolStripMenuItem = new ToolStripMenuItem();
            this.ToolToolStripMenuItem = new ToolStripMenuItem();
            this.RegisterExtensionToolStripMenuItem = new ToolStripMenuItem();
            this.UnRegisterExtensionToolStripMenuItem = new ToolStripMenuItem();
            this.EditGeneralsToolStripMenuItem = new ToolStripMenuItem();
            this.EtcToolStripMenuItem = new ToolStripMenuItem();
            this.ConditionListUpToolStripMenuItem = new ToolStripMenuItem();
            this.EffectListUpToolStripMenuItem = new ToolStripMenuItem();
            this.HelpToolStripMenuItem = new ToolStripMenuItem();
            this.VersionToolStripMenuItem = new ToolStripMenuItem();
            this.InformationUpdateTimer = new Timer(this.components);
            this.RootTableLayoutPanel.SuspendLayout();
            this.RuleSetOperationsTableLayoutPanel.SuspendLayout();
            this.RuleSetOpelationsToolStrip.SuspendLayout();
            this.MenuStrip1.SuspendLayout();
            this.SuspendLayout();
            // 
            // RootTableLayoutPanel
            // 
            this.RootTableLayoutPanel.ColumnCount = 1;
            this.RootTableLayoutPanel.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 100F));
            this.RootTableLayoutPanel.Controls.Add(this.InformationLabeledTextBox, 0, 1);
            this.RootTableLayoutPanel.Controls.Add(this.RuleSetOperationsTableLayoutPanel, 0, 0);
            this.RootTableLayoutPanel.Location = new System.Drawing.Point(12, 32);
            this.RootTableLayoutPanel.Name = "RootTableLayoutPanel";
            this.RootTableLayoutPanel.RowCount = 2;
            this.RootTableLayoutPanel.RowStyles.Add(new RowStyle(SizeType.Percent, 40F));
            this.RootTableLayoutPanel.RowStyles.Add(new RowStyle(SizeType.Percent, 60F));
            this.RootTableLayoutPanel.Size = new System.Drawing.Size(483, 379);
            this.RootTableLayoutPanel.TabIndex = 1;
            // 
            // InformationLabeledTextBox
            // 
            this.InformationLabeledTextBox.Location = new System.Drawing.Point(3, 154);
            this.InformationLabeledTextBox.Name = "InformationLabeledTextBox";
            this.InformationLabeledTextBox.Size = new System.Drawing.Size(151, 75);
            this.InformationLabeledTextBox.TabIndex = 1;
            this.InformationLabeledTextBox.TextBox.Dock = DockStyle.Fill;
            this.InformationLabeledTextBox.TextBox.Location = new System.Drawing.Point(3, 15);
            this.InformationLabeledTextBox.TextBox.Multiline = true;
            this.InformationLabeledTextBox.TextBox.Name = "";
            this.InformationLabeledTextBox.TextBox.ReadOnly = true;
            this.InformationLabeledTextBox.TextBox.ScrollBars = ScrollBars.Vertical;
            this.InformationLabeledTextBox.TextBox.Size = new System.Drawing.Size(145, 57);
            this.InformationLabeledTextBox.TextBox.TabIndex = 1;
            this.InformationLabeledTextBox.TitleAnchor = AnchorStyles.Left;
            this.InformationLabeledTextBox.TitleBackColor = System.Drawing.SystemColors.Control;
            this.InformationLabeledTextBox.TitleDock = DockStyle.None;
            this.InformationLabeledTextBox.TitleFont = new System.Drawing.Font("MS UI Gothic", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.InformationLabeledTextBox.TitleForeColor = System.Drawing.SystemColors.ControlText;
            this.InformationLabeledTextBox.TitleText = "情報(&I)";
            // 
            // RuleSetOperationsTableLayoutPanel
            // 
            this.RuleSetOperationsTableLayoutPanel.ColumnCount = 1;
            this.RuleSetOperationsTableLayoutPanel.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 100F));
            this.RuleSetOperationsTableLayoutPanel.Controls.Add(this.RuleSetInformationsLabeledFilterListBox, 0, 1);
            this.RuleSetOperationsTableLayoutPanel.Controls.Add(this.RuleSetOpelationsToolStrip, 0, 0);
            this.RuleSetOperationsTableLayoutPanel.Location = new System.Drawing.Point(3, 3);
            this.RuleSetOperationsTableLayoutPanel.Name = "RuleSetOperationsTableLayoutPanel";
            this.RuleSetOperationsTableLayoutPanel.RowCount = 2;
            this.RuleSetOperationsTableLayoutPanel.RowStyles.Add(new RowStyle(SizeType.Absolute, 28F));
            this.RuleSetOperationsTableLayoutPanel.RowStyles.Add(new RowStyle(SizeType.Percent, 100F));
            this.RuleSetOperationsTableLayoutPanel.Size = new System.Drawing.Size(392, 143);
            this.RuleSetOperationsTableLayoutPanel.TabIndex = 0;
            // 
            // RuleSetInformationsLabeledFilterListBox
            // 
            this.RuleSetInformationsLabeledFilterListBox.FilterListBox.Dock = DockStyle.Fill;
            this.RuleSetInformationsLabeledFilterListBox.FilterListBox.FilterText = "";
            this.RuleSetInformationsLabeledFilterListBox.FilterListBox.HorizontalExtent = 0;
            this.RuleSetInformationsLabeledFilterListBox.FilterListBox.HorizontalScrollbar = false;
            this.RuleSetInformationsLabeledFilterListBox.FilterListBox.IsMatchedItem = null;
            this.RuleSetInformationsLabeledFilterListBox.FilterListBox.ListBoxContextMenuStrip = null;
            this.RuleSetInformationsLabeledFilterListBox.FilterListBox.Location = new System.Drawing.Point(3, 15);
            this.RuleSetInformationsLabeledFilterListBox.FilterListBox.MaxShowItemsCount = 0;
            this.RuleSetInformationsLabeledFilterListBox.FilterListBox.Name = "FilterListBox";
            this.RuleSetInformationsLabeledFilterListBox.FilterListBox.SelectionMode = SelectionMode.MultiExtended;
            this.RuleSetInformationsLabeledFilterListBox.FilterListBox.Size = new System.Drawing.Size(142, 91);
            this.RuleSetInformationsLabeledFilterListBox.FilterListBox.TabIndex = 1;
            this.RuleSetInformationsLabeledFilterListBox.FilterListBox.TextBackColor = System.Drawing.SystemColors.Window;
            this.RuleSetInformationsLabeledFilterListBox.FilterListBox.TextBoxContextMenuStrip = null;
            this.RuleSetInformationsLabeledFilterListBox.FilterListBox.TextForeColor = System.Drawing.SystemColors.WindowText;
            this.RuleSetInformationsLabeledFilterListBox.FilterListBox.ListBoxDoubleClick += new EventHandler(this.RuleSetInformationsLabeledFilterListBox_FilterListBox_ListBoxDoubleClick);
            this.RuleSetInformationsLabeledFilterListBox.FilterListBox.FilterTextChanged += new EventHandler(this.RuleSetInformationsLabeledFilterListBox_FilterListBox_FilterTextChanged);
            this.RuleSetInformationsLabeledFilterListBox.FilterListBox.ListBoxKeyDown += new KeyEventHandler(this.RuleSetInformationsLabeledFilterListBox_FilterListBox_ListBoxKeyDown);
            this.RuleSetInformationsLabeledFilterListBox.Location = new System.Drawing.Point(3, 31);
            this.RuleSetInformationsLabeledFilterListBox.Name = "RuleSetInformationsLabeledFilterListBox";
            this.RuleSetInformationsLabeledFilterListBox.Size = new System.Drawing.Size(148, 109);
            this.RuleSetInformationsLabeledFilterListBox.TabIndex = 1;
            this.RuleSetInformationsLabeledFilterListBox.TitleAnchor = AnchorStyles.Left;
            this.RuleSetInformationsLabeledFilterListBox.TitleBackColor = System.Drawing.SystemColors.Control;
            this.RuleSetInformationsLabeledFilterListBox.TitleDock = DockStyle.None;
            this.RuleSetInformationsLabeledFilterListBox.TitleFont = new System.Drawing.Font("MS UI Gothic", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            this.RuleSetInformationsLabeledFilterListBox.TitleForeColor = System.Drawing.SystemColors.ControlText;
            this.RuleSetInformationsLabeledFilterListBox.TitleText = "ルールセット(&V)";
            // 
            // RuleSetOpelationsToolStrip
            // 
            this.RuleSetOpelationsToolStrip.Items.AddRange(new ToolStripItem[] {
                this.NewItemToolStripButton,
                this.CopyItemToolStripButton,
                this.RemoveItemsToolStripButton,
                this.EditItemToolStripButton,
                this.toolStripSeparator1,
                this.PreviewToolStripButton,
                this.ExecuteToolStripButton,
                this.UndoToolStripButton});
            this.RuleSetOpelationsToolStrip.Location = new System.Drawing.Point(0, 0);
            this.RuleSetOpelationsToolStrip.Name = "RuleSetOpelationsToolStrip";
            this.RuleSetOpelationsToolStrip.Size = new System.Drawing.Size(392, 25);
            this.RuleSetOpelationsToolStrip.TabIndex = 0;
            this.RuleSetOpelationsToolStrip.Text = "toolStrip1";
            // 
            // NewItemToolStripButton
            // 
            this.NewItemToolStripButton.DisplayStyle = ToolStripItemDisplayStyle.Image;
            this.NewItemToolStripButton.Image = ((System.Drawing.Image)(resources.GetObject("NewItemToolStripButton.Image")));
            this.NewItemToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.NewItemToolStripButton.Name = "NewItemToolStripButton";
            this.NewItemToolStripButton.Size = new System.Drawing.Size(23, 22);
            this.NewItemToolStripButton.Text = "新規作成";
            this.NewItemToolStripButton.Click += new EventHandler(this.NewItemToolStripButton_Click);
            // 
            // CopyItemToolStripButton
            // 
            this.CopyItemToolStripButton.DisplayStyle = ToolStripItemDisplayStyle.Image;
            this.CopyItemToolStripButton.Image = ((System.Drawing.Image)(resources.GetObject("CopyItemToolStripButton.Image")));
            this.CopyItemToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.CopyItemToolStripButton.Name = "CopyItemToolStripButton";
            this.CopyItemToolStripButton.Size = new System.Drawing.Size(23, 22);
            this.CopyItemToolStripButton.Text = "コピー";
            this.CopyItemToolStripButton.Click += new EventHandler(this.CopyItemToolStripButton_Click);
            // 
            // RemoveItemsToolStripButton
            // 
            this.RemoveItemsToolStripButton.DisplayStyle = ToolStripItemDisplayStyle.Image;
            this.RemoveItemsToolStripButton.Image = ((System.Drawing.Image)(resources.GetObject("RemoveItemsToolStripButton.Image")));
            this.RemoveItemsToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.RemoveItemsToolStripButton.Name = "RemoveItemsToolStripButton";
            this.RemoveItemsToolStripButton.Size = new System.Drawing.Size(23, 22);
            this.RemoveItemsToolStripButton.Text = "削除";
            this.RemoveItemsToolStripButton.Click += new EventHandler(this.RemoveItemsToolStripButton_Click);
            // 
            // EditItemToolStripButton
            // 
            this.EditItemToolStripButton.DisplayStyle = ToolStripItemDisplayStyle.Image;
            this.EditItemToolStripButton.Image = ((System.Drawing.Image)(resources.GetObject("EditItemToolStripButton.Image")));
            this.EditItemToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.EditItemToolStripButton.Name = "EditItemToolStripButton";
            this.EditItemToolStripButton.Size = new System.Drawing.Size(23, 22);
            this.EditItemToolStripButton.Text = "編集";
            this.EditItemToolStripButton.Click += new EventHandler(this.EditItemToolStripButton_Click);
            // 
            // toolStripSeparator1
            // 
            this.toolStripSeparator1.Name = "toolStripSeparator1";
            this.toolStripSeparator1.Size = new System.Drawing.Size(6, 25);
            // 
            // PreviewToolStripButton
            // 
            this.PreviewToolStripButton.DisplayStyle = ToolStripItemDisplayStyle.Image;
            this.PreviewToolStripButton.Image = ((System.Drawing.Image)(resources.GetObject("PreviewToolStripButton.Image")));
            this.PreviewToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.PreviewToolStripButton.Name = "PreviewToolStripButton";
            this.PreviewToolStripButton.Size = new System.Drawing.Size(23, 22);
            this.PreviewToolStripButton.Text = "プレビュー";
            this.PreviewToolStripButton.Click += new EventHandler(this.PreviewToolStripButton_Click);
            // 
            // ExecuteToolStripButton
            // 
            this.ExecuteToolStripButton.DisplayStyle = ToolStripItemDisplayStyle.Image;
            this.ExecuteToolStripButton.Image = ((System.Drawing.Image)(resources.GetObject("ExecuteToolStripButton.Image")));
            this.ExecuteToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.ExecuteToolStripButton.Name = "ExecuteToolStripButton";
            this.ExecuteToolStripButton.Size = new System.Drawing.Size(23, 22);
            this.ExecuteToolStripButton.Text = "実行";
            this.ExecuteToolStripButton.Click += new EventHandler(this.ExecuteToolStripButton_Click);
            // 
            // UndoToolStripButton
            // 
            this.UndoToolStripButton.DisplayStyle = ToolStripItemDisplayStyle.Image;
            this.UndoToolStripButton.Image = ((System.Drawing.Image)(resources.GetObject("UndoToolStripButton.Image")));
            this.UndoToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta;
            this.UndoToolStripButton.Name = "UndoToolStripButton";
            this.UndoToolStripButton.Size = new System.Drawing.Size(23, 22);
            this.UndoToolStripButton.Text = "それなりに元に戻す";
            this.UndoToolStripButton.Click += new EventHandler(this.UndoToolStripButton_Click);
            // 
            // MenuStrip1
            // 
            this.MenuStrip1.Items.AddRange(new ToolStripItem[] {
                this.FileToolStripMenuItem,
                this.EditToolStripMenuItem,
                this.ExecuteToolStripMenuItem,
                this.ToolToolStripMenuItem,
                this.EtcToolStripMenuItem,
                this.HelpToolStripMenuItem});
            this.MenuStrip1.Location = new System.Drawing.Point(0, 0);
            this.MenuStrip1.Name = "MenuStrip1";
            this.MenuStrip1.Size = new System.Drawing.Size(627, 24);
            this.MenuStrip1.TabIndex = 0;
            this.MenuStrip1.Text = "MenuStripMain";
            // 
            // FileToolStripMenuItem
            // 
            this.FileToolStripMenuItem.DropDownItems.AddRange(new ToolStripItem[] {
                this.ExitToolStripMenuItem});
            this.FileToolStripMenuItem.Name = "FileToolStripMenuItem";
            this.FileToolStripMenuItem.Size = new System.Drawing.Size(66, 20);
            this.FileToolStripMenuItem.Text = "ファイル(&F)";
            // 
            // ExitToolStripMenuItem
            // 
            this.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem";
            this.ExitToolStripMenuItem.Size = new System.Drawing.Size(109, 22);
            this.ExitToolStripMenuItem.Text = "終了(&X)";
            this.ExitToolStripMenuItem.Click += new EventHandler(this.ExitToolStripMenuItem_Click);
            // 
            // EditToolStripMenuItem
            // 
            this.EditToolStripMenuItem.DropDownItems.AddRange(new ToolStripItem[] {
                this.NewItemToolStripMenuItem,
                this.CopyItemToolStripMenuItem,
                this.RemoveItemsToolStripMenuItem,
                this.EditItemToolStripMenuItem});
            this.EditToolStripMenuItem.Name = "EditToolStripMenuItem";
            this.EditToolStripMenuItem.Size = new System.Drawing.Size(56, 20);
            this.EditToolStripMenuItem.Text = "編集(&E)";
            // 
            // NewItemToolStripMenuItem
            // 
            this.NewItemToolStripMenuItem.Name = "NewItemToolStripMenuItem";
            this.NewItemToolStripMenuItem.Size = new System.Drawing.Size(134, 22);
            this.NewItemToolStripMenuItem.Text = "新規作成(&N)";
            this.NewItemToolStripMenuItem.Click += new EventHandler(this.NewItemToolStripMenuItem_Click);
            // 
            // CopyItemToolStripMenuItem
            // 
            this.CopyItemToolStripMenuItem.Name = "CopyItemToolStripMenuItem";
            this.CopyItemToolStripMenuItem.Size = new System.Drawing.Size(134, 22);
            this.CopyItemToolStripMenuItem.Text = "コピー(&C)";
            this.CopyItemToolStripMenuItem.Click += new EventHandler(this.CopyItemToolStripMenuItem_Click);
            // 
            // RemoveItemsToolStripMenuItem
            // 
            this.RemoveItemsToolStripMenuItem.Name = "RemoveItemsToolStripMenuItem";
            this.RemoveItemsToolStripMenuItem.Size = new System.Drawing.Size(134, 22);
            this.RemoveItemsToolStripMenuItem.Text = "削除(&D)";
            this.RemoveItemsToolStripMenuItem.Click += new EventHandler(this.RemoveItemsToolStripMenuItem_Click);
            // 
            // EditItemToolStripMenuItem
            // 
            this.EditItemToolStripMenuItem.Name = "EditItemToolStripMenuItem";
            this.EditItemToolStripMenuItem.Size = new System.Drawing.Size(134, 22);
            this.EditItemToolStripMenuItem.Text = "編集(&E)";
            this.EditItemToolStripMenuItem.Click += new EventHandler(this.EditItemToolStripMenuItem_Click);
            // 
            // ExecuteToolStripMenuItem
            // 
            this.ExecuteToolStripMenuItem.DropDownItems.AddRange(new ToolStripItem[] {
                this.PreviewSelectedItemsToolStripMenuItem,
                this.ExecuteSelectedItemsToolStripMenuItem,
                this.UndoToolStripMenuItem});
            this.ExecuteToolStripMenuItem.Name = "ExecuteToolStripMenuItem";
            this.ExecuteToolStripMenuItem.Size = new System.Drawing.Size(57, 20);
            this.ExecuteToolStripMenuItem.Text = "実行(&R)";
            // 
            // PreviewSelectedItemsToolStripMenuItem
            // 
            this.PreviewSelectedItemsToolStripMenuItem.Name = "PreviewSelectedItemsToolStripMenuItem";
            this.PreviewSelectedItemsToolStripMenuItem.ShortcutKeys = ((Keys)((Keys.Control | Keys.P)));
            this.PreviewSelectedItemsToolStripMenuItem.Size = new System.Drawing.Size(176, 22);
            this.PreviewSelectedItemsToolStripMenuItem.Text = "プレビュー(&P)";
            this.PreviewSelectedItemsToolStripMenuItem.Click += new EventHandler(this.PreviewSelectedItemsToolStripMenuItem_Click);
            // 
            // ExecuteSelectedItemsToolStripMenuItem
            // 
            this.ExecuteSelectedItemsToolStripMenuItem.Name = "ExecuteSelectedItemsToolStripMenuItem";
            this.ExecuteSelectedItemsToolStripMenuItem.Size = new System.Drawing.Size(176, 22);
            this.ExecuteSelectedItemsToolStripMenuItem.Text = "実行(&E)";
            this.ExecuteSelectedItemsToolStripMenuItem.Click += new EventHandler(this.ExecuteSelectedItemsToolStripMenuItem_Click);
            // 
            // UndoToolStripMenuItem
            // 
            this.UndoToolStripMenuItem.Name = "UndoToolStripMenuItem";
            this.UndoToolStripMenuItem.Size = new System.Drawing.Size(176, 22);
            this.UndoToolStripMenuItem.Text = "それなりに元に戻す(&U)";
            this.UndoToolStripMenuItem.Click += new EventHandler(this.UndoToolStripMenuItem_Click);
            // 
            // ToolToolStripMenuItem
            // 
            this.ToolToolStripMenuItem.DropDownItems.AddRange(new ToolStripItem[] {
                this.RegisterExtensionToolStripMenuItem,
                this.UnRegisterExtensionToolStripMenuItem,
                this.EditGeneralsToolStripMenuItem});
            this.ToolToolStripMenuItem.Name = "ToolToolStripMenuItem";
            this.ToolToolStripMenuItem.Size = new System.Drawing.Size(61, 20);
            this.ToolToolStripMenuItem.Text = "ツール(&T)";
            // 
            // RegisterExtensionToolStripMenuItem
            // 
            this.RegisterExtensionToolStripMenuItem.Name = "RegisterExtensionToolStripMenuItem";
            this.RegisterExtensionToolStripMenuItem.Size = new System.Drawing.Size(155, 22);
            this.RegisterExtensionToolStripMenuItem.Text = "関連付け(&Y)";
            this.RegisterExtensionToolStripMenuItem.Click += new EventHandler(this.RegisterExtensionToolStripMenuItem_Click);
            // 
            // UnRegisterExtensionToolStripMenuItem
            // 
            this.UnRegisterExtensionToolStripMenuItem.Name = "UnRegisterExtensionToolStripMenuItem";
            this.UnRegisterExtensionToolStripMenuItem.Size = new System.Drawing.Size(155, 22);
            this.UnRegisterExtensionToolStripMenuItem.Text = "関連付け解除(&Z)";
            this.UnRegisterExtensionToolStripMenuItem.Click += new EventHandler(this.UnRegisterExtensionToolStripMenuItem_Click);
            // 
            // EditGeneralsToolStripMenuItem
            // 
            this.EditGeneralsToolStripMenuItem.Name = "EditGeneralsToolStripMenuItem";
            this.EditGeneralsToolStripMenuItem.Size = new System.Drawing.Size(155, 22);
            this.EditGeneralsToolStripMenuItem.Text = "General(&G)";
            this.EditGeneralsToolStripMenuItem.Click += new EventHandler(this.EditGeneralsToolStripMenuItem_Click);
            // 
            // EtcToolStripMenuItem
            // 
            this.EtcToolStripMenuItem.DropDownItems.AddRange(new ToolStripItem[] {
                this.ConditionListUpToolStripMenuItem,
                this.EffectListUpToolStripMenuItem});
            this.EtcToolStripMenuItem.Name = "EtcToolStripMenuItem";
            this.EtcToolStripMenuItem.Size = new System.Drawing.Size(65, 20);
            this.EtcToolStripMenuItem.Text = "その他(&M)";
            // 
            // ConditionListUpToolStripMenuItem
            // 
            this.ConditionListUpToolStripMenuItem.Name = "ConditionListUpToolStripMenuItem";
            this.ConditionListUpToolStripMenuItem.Size = new System.Drawing.Size(134, 22);
            this.ConditionListUpToolStripMenuItem.Text = "条件一覧(&C)";
            this.ConditionListUpToolStripMenuItem.Click += new EventHandler(this.ConditionListUpToolStripMenuItem_Click);
            // 
            // EffectListUpToolStripMenuItem
            // 
            this.EffectListUpToolStripMenuItem.Name = "EffectListUpToolStripMenuItem";
            this.EffectListUpToolStripMenuItem.Size = new System.Drawing.Size(134, 22);
            this.EffectListUpToolStripMenuItem.Text = "効果一覧(&E)";
            this.EffectListUpToolStripMenuItem.Click += new EventHandler(this.EffectListUpToolStripMenuItem_Click);
            // 
            // HelpToolStripMenuItem
            // 
            this.HelpToolStripMenuItem.DropDownItems.AddRange(new ToolStripItem[] {
                this.VersionToolStripMenuItem});
            this.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem";
            this.HelpToolStripMenuItem.Size = new System.Drawing.Size(62, 20);
            this.HelpToolStripMenuItem.Text = "ヘルプ(&H)";
            // 
            // VersionToolStripMenuItem
            // 
            this.VersionToolStripMenuItem.Name = "VersionToolStripMenuItem";
            this.VersionToolStripMenuItem.Size = new System.Drawing.Size(155, 22);
            this.VersionToolStripMenuItem.Text = "バージョン情報(&V)";
            this.VersionToolStripMenuItem.Click += new EventHandler(this.VersionToolStripMenuItem_Click);
            // 
            // InformationUpdateTimer
            // 
            this.InformationUpdateTimer.Enabled = true;
            this.InformationUpdateTimer.Tick += new EventHandler(this.InformationUpdateTimer_Tick);
            // 
            // MainForm
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 12F);
            this.AutoScaleMode = AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(627, 492);
            this.Controls.Add(this.RootTableLayoutPanel);
            this.Controls.Add(this.MenuStrip1);
            this.Name = "MainForm";
            this.Text = "FileArrangement";
            this.FormClosed += new FormClosedEventHandler(this.MainForm_FormClosed);
            this.Load += new EventHandler(this.MainForm_Load);
            this.RootTableLayoutPanel.ResumeLayout(false);
            this.RuleSetOperationsTableLayoutPanel.ResumeLayout(false);
            this.RuleSetOperationsTableLayoutPanel.PerformLayout();
            this.RuleSetOpelationsToolStrip.ResumeLayout(false);
            this.RuleSetOpelationsToolStrip.PerformLayout();
            this.MenuStrip1.ResumeLayout(false);
            this.MenuStrip1.PerformLayout();
            this.ResumeLayout(false);
            this.PerformLayout();
        }
    }
}
