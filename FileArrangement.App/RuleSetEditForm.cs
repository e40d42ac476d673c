/*
 * Edits one RuleSet in a dialog by copying it into the controls and back. Setting Target fills the
 * radio buttons, the rule list (with clones of each rule) and the directory list. Pressing OK
 * writes the controls back into that same RuleSet object, so the caller's instance changes only on
 * OK. Rules are edited through RuleEditForm, and copy and paste go through FormHelper.ClipBoard,
 * so FormHelper should be set before those actions are used.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Data;
using System.Linq;
using Velnelia.Windows.Forms;
using System.Windows.Forms;
using FileArrangement.App.Properties;
using System.IO;

namespace FileArrangement.App
{
    public partial class RuleSetEditForm : Form
    {
		private RuleSet TargetStore;

		public RuleSetEditForm()
        {
            InitializeComponent();
        }

		public RuleSet Target
		{
			get { return TargetStore; }
			set
			{
				TargetStore = value;
				// The controls already exist here because the constructor ran InitializeComponent,
				// so assigning Target before showing the form fills them at once.
				UpdateToControls();
			}
		}

		public HostHelper HostHelper
		{
			get;
			set;
		}

		public FormHelper FormHelper
		{
			get;
			set;
		}

		/// <summary>
		/// Any state other than Files being checked is stored as FilesRecursive, and the rules are
		/// replaced by clones of the list items, so later edits in the list do not reach Target.
		/// </summary>
		private void UpdateToTarget()
		{

			if (FilesRadioButton.Checked)
			{
				Target.TargetEntry = TargetEntry.Files;
			}
			else
			{
				Target.TargetEntry = TargetEntry.FilesRecursive;
			}

			Target.Rules.Clear();

			foreach (var rule in RulesListBox.Items)
			{
				Target.Rules.Add(((Rule)rule).Clone());
			}

			Target.SourceDirectories.Clear();

			foreach (string sourceDir in SourceDirectoriesBrowseList.Items)
			{
				// Directories that do not exist on disk when OK is pressed are dropped from the
				// saved set.
				if (Directory.Exists(sourceDir))
				{
					Target.SourceDirectories.Add(sourceDir);
				}
			}


		}

		private void UpdateToControls()
		{
			this.Text = string.Format("編集: ルールセット[{0}]", Target.Name);

			// For any other TargetEntry value, neither radio button is set here; on OK,
			// UpdateToTarget would then store FilesRecursive.
			switch (Target.TargetEntry)
			{
				case TargetEntry.Files:
					FilesRadioButton.Checked = true;
					break;
				case TargetEntry.FilesRecursive:
					FilesRecursiveRadioButton.Checked = true;
					break;
			}

			RulesListBox.Items.Clear();

			foreach (var rule in Target.Rules)
			{
				// Cloned so edits made in the dialog stay off Target until OK.
				RulesListBox.Items.Add(rule.Clone());
			}

			SourceDirectoriesBrowseList.Items.Clear();

			foreach (var s in Target.SourceDirectories)
			{
				SourceDirectoriesBrowseList.Items.Add(s);
			}

		}

		private void okCancelPanel1_OKButton_Click(object sender, EventArgs e)
		{
			// Writes back before setting DialogResult, which closes the modal dialog.
			UpdateToTarget();
			DialogResult = DialogResult.OK;
		}

		private void okCancelPanel1_CancelButton_Click(object sender, EventArgs e)
		{
			DialogResult = DialogResult.Cancel;
		}

		private void AddToolStripButton_Click(object sender, EventArgs e)
		{
			AddNewRule();
		}

		private void AddNewRule()
		{
			var rule = new Rule { Name = "NewRule" };

			RulesListBox.Items.Add(rule);
		}

		private void EditToolStripButton_Click(object sender, EventArgs e)
		{
			EditRule();
		}

		private void EditRule()
		{
			// Zero or several selected rules make this do nothing.
			if (!HasOnlyOneSelectedItem())
			{
				return;
			}

			var rule = (Rule)(RulesListBox.SelectedItem);

			using (var f = new RuleEditForm())
			{
				f.FormHelper = this.FormHelper;
				f.HostHelper = this.HostHelper;

				// RuleEditForm receives the list's own clone, so its changes land directly in the
				// list item.
				f.Target = rule;

				if (f.ShowDialog() == DialogResult.OK)
				{
					UpdateRulesListBox();
					RulesListBox.Select();
				}
			}
		}

		/// <summary>
		/// Removes and re-adds every item so the ListBox redraws their text, for example after a
		/// rename, and then restores the old SelectedIndex. Only that single index is restored, so
		/// a multi-selection is reduced to one item.
		/// </summary>
		private void UpdateRulesListBox()
		{

			int selectedIndex = RulesListBox.SelectedIndex;


			var items = new List<object>();

			foreach (var item in RulesListBox.Items)
			{
				items.Add(item);
			}

			RulesListBox.Items.Clear();

			RulesListBox.Items.AddRange(items.ToArray());

			RulesListBox.SelectedIndex = selectedIndex;

		}

		private bool HasOnlyOneSelectedItem()
		{
			return RulesListBox.SelectedItems.Count == 1;
		}

		private void RuleSetEditForm_Load(object sender, EventArgs e)
		{
			// The rules panel is placed inside the labeled control, and docking is set at load
			// time.
			RulesLabeledControl.SetContent(RulesTableLayoutPanel);

			SetUpIcons();

			RulesTableLayoutPanel.Dock = DockStyle.Fill;
			RulesListBox.Dock = DockStyle.Fill;
			RulesLabeledControl.Dock = DockStyle.Fill;

			SourceDirectoriesBrowseList.Dock = DockStyle.Fill;
			OKCancelPanel1.Dock = DockStyle.Fill;

			RootTableLayoutPanel.Dock = DockStyle.Fill;

		}

		private void SetUpIcons()
		{
			AddToolStripButton.Image = Resources.file_new_b.ToBitmap();
			CopyToolStripButton.Image = Resources.copy_b.ToBitmap();
			CutToolStripButton.Image = Resources.cut_b.ToBitmap();
			PasteToolStripButton.Image = Resources.paste_bl_1_b.ToBitmap();
			EditToolStripButton.Image = Resources.file_pen_b.ToBitmap();
			RemoveToolStripButton.Image = Resources.delete_b.ToBitmap();
			UpToolStripButton.Image = Resources.arrow_normal_up_b.ToBitmap();
			DownToolStripButton.Image = Resources.arrow_normal_down_b.ToBitmap();
		}

		private void DownToolStripButton_Click(object sender, EventArgs e)
		{
			ListBoxUtilities.MoveDownSelectedItems(RulesListBox);
		}

		private void UpToolStripButton_Click(object sender, EventArgs e)
		{
			ListBoxUtilities.MoveUpSelectedItems(RulesListBox);
		}

		private void RulesListBox_DoubleClick(object sender, EventArgs e)
		{
			EditRule();
		}

		private void RulesListBox_KeyDown(object sender, KeyEventArgs e)
		{
			// Only a plain Enter, with no modifier keys, opens the editor.
			if (e.KeyCode == Keys.Return &&
				!e.Shift &&
				!e.Control &&
				!e.Alt)
			{
				EditRule();
			}
		}

		private void RemoveToolStripButton_Click(object sender, EventArgs e)
		{
			Remove();
		}

		private void Remove()
		{
			ListBoxUtilities.RemoveSelectedItems(RulesListBox);
		}

		private void CopyToolStripButton_Click(object sender, EventArgs e)
		{
			if (!HasOnlyOneSelectedItem())
			{
				return;
			}

			Copy();
		}

		private void Copy()
		{
			var s = ((Rule)(RulesListBox.SelectedItem));

			// A clone is stored, so later edits to the list item do not change the clipboard.
			this.FormHelper.ClipBoard.Value = s.Clone();
		}

		private void PasteToolStripButton_Click(object sender, EventArgs e)
		{
			if (this.FormHelper.ClipBoard.Value is Rule)
			{
				var p = (Rule)(this.FormHelper.ClipBoard.Value);


				// Pastes before the first selected item, or appends when nothing is selected. Each
				// paste adds a fresh clone, so repeated pastes give independent rules.
				if (0 <= RulesListBox.SelectedIndex)
				{
					RulesListBox.Items.Insert(RulesListBox.SelectedIndex, p.Clone());
				}
				else
				{
					RulesListBox.Items.Add(p.Clone());
				}
			}
		}

		private void CutToolStripButton_Click(object sender, EventArgs e)
		{
			if (!HasOnlyOneSelectedItem())
			{
				return;
			}

			// Copy must run first because it reads SelectedItem, which the removal takes away.
			Copy();
			Remove();
		}
    }
}
