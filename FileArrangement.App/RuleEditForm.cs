/*
 * Edits one Rule in a modal dialog. Setting Target copies its name, destination, new-name pattern,
 * condition and effects into the controls, and OK writes them back. Nothing is written to the Rule
 * on Cancel. The condition and effects are cloned on the way in and again on the way out, so
 * dialog edits touch only private copies. FormHelper must be set before Add, Copy, Cut or Paste
 * are used, and effects move between rules through its shared ClipBoard.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Data;
using System.Windows.Forms;
using Velnelia.IO.FileManipulation;
using FileArrangement.Plugins;
using Velnelia.Windows.Forms;

namespace FileArrangement.App
{
    public partial class RuleEditForm : Form
    {
        /// <summary>
        /// Backing field for Target; the setter also refreshes every control from it.
        /// </summary>
        Rule TargetStore;
        public Rule Target
        {
            get
            {
                return TargetStore;
            }
            set
            {
                TargetStore = value;

                // Target must be non-null and have a non-null Condition, because UpdateToControls
                // reads it and calls Clone on it.
                UpdateToControls();
            }
        }

        public RuleEditForm()
        {
            InitializeComponent();
        }

        public HostHelper HostHelper { get; set; }
        public FormHelper FormHelper { get; set; }

        /// <summary>
        /// Working copy of the rule's condition, shown and replaced through ConditionEditForm and
        /// written back only on OK.
        /// </summary>
        private Velnelia.IO.FileManipulation.ICondition Condition
        {
            get;
            set;
        }

        void UpdateToControls()
        {
            NameLabeledTextBox.TextBox.Text = Target.Name;
            DestinationBrowseField.Text = Target.Destination;
            NewNamePatternLabeledTextBox.TextBox.Text = Target.NewNamePattern;

            // Cloning lets the condition dialog change this copy freely while the Rule keeps its
            // own until OK.
            Condition = Target.Condition.Clone();

            EffectsListBox.Items.Clear();
            foreach (var item in Target.Effects)
            {
                EffectsListBox.Items.Add(new ListBoxItem(item.Clone()));
            }
        }
        void UpdateToTarget()
        {
            Target.Name = NameLabeledTextBox.TextBox.Text;
            Target.Destination = DestinationBrowseField.Text;
            Target.NewNamePattern = NewNamePatternLabeledTextBox.TextBox.Text;

            // A null working condition leaves the Rule's existing Condition in place instead of
            // clearing it.
            if (Condition != null)
            {
                Target.Condition = Condition.Clone();
            }

            // The effects are rebuilt in list box order, so Up/Down moves become the rule's effect
            // order. Each one is cloned again, so the Rule and the list box never share effect
            // objects.
            Target.Effects.Clear();

            foreach (ListBoxItem item in EffectsListBox.Items)
            {
                var effect = (IEffect)item.Value;
                Target.Effects.Add(effect.Clone());
            }

        }

        private void okCancelPanel1_OKButton_Click(object sender, EventArgs e)
        {
            UpdateToTarget();

            // The Rule has already been updated by the time DialogResult closes the modal dialog.
            this.DialogResult = DialogResult.OK;
        }

        private void okCancelPanel1_CancelButton_Click(object sender, EventArgs e)
        {
            this.DialogResult = DialogResult.Cancel;
        }

        private void RuleEditForm_Load(object sender, EventArgs e)
        {
            SetUpIcons();

            // The effects panel is placed inside the labeled control and docked at load time,
            // rather than being laid out by the designer.
            EffectsLabeledControl.SetContent(EffectsTableLayoutPanel);

            EffectsLabeledControl.Dock = DockStyle.Fill;
            EffectsTableLayoutPanel.Dock = DockStyle.Fill;

            EffectsListBox.Dock = DockStyle.Fill;

            NameLabeledTextBox.Dock = DockStyle.Fill;
            DestinationBrowseField.Dock = DockStyle.Fill;
            NewNamePatternLabeledTextBox.Dock = DockStyle.Fill;
            RootTableLayoutPanel.Dock = DockStyle.Fill;
            OKCancelPanel1.Dock = DockStyle.Fill;
        }

        void SetUpIcons()
        {
            // These resource icons replace the images the designer loaded from the form's
            // resources.
            AddNewToolStripButton.Image = global::FileArrangement.App.Properties.Resources.file_new_b.ToBitmap();
            CopyToolStripButton.Image = global::FileArrangement.App.Properties.Resources.copy_b.ToBitmap();
            CutToolStripButton.Image = global::FileArrangement.App.Properties.Resources.cut_b.ToBitmap();
            PasteToolStripButton.Image = global::FileArrangement.App.Properties.Resources.paste_bl_1_b.ToBitmap();
            EditAllToolStripButton.Image = global::FileArrangement.App.Properties.Resources.file_pen_b.ToBitmap();

            UpToolStripButton.Image = global::FileArrangement.App.Properties.Resources.arrow_normal_up_b.ToBitmap();
            DownToolStripButton.Image = global::FileArrangement.App.Properties.Resources.arrow_normal_down_b.ToBitmap();
            RemoveToolStripButton.Image = global::FileArrangement.App.Properties.Resources.delete_b.ToBitmap();

        }


        private void ChangeConditionButton_Click(object sender, EventArgs e)
        {
            using (var form = new ConditionEditForm())
            {
                form.FormHelper = this.FormHelper;
                form.HostHelper = this.HostHelper;

                if (Condition != null)
                {
                    // Without a working condition the dialog opens with its own defaults. A result
                    // is taken only when the dialog returns OK.
                    form.SetCondition(Condition);
                }

                if (form.ShowDialog() == DialogResult.OK)
                {
                    Condition = form.Result;
                }
            }
        }

        private void UpToolStripButton_Click(object sender, EventArgs e)
        {
            EffectsListBox.MoveUpSelectedItems();
        }

        private void DownToolStripButton_Click(object sender, EventArgs e)
        {
            EffectsListBox.MoveDownSelectedItems();
        }


        private void EditAllToolStripButton_Click(object sender, EventArgs e)
        {
            EditEffects();
        }
        /// <summary>
        /// Opens EditForm on every effect, not just the selected ones, and returns early when the
        /// list is empty. The list item values are passed as they are and nothing is read back
        /// afterwards, so any change must happen on those objects.
        /// </summary>
        private void EditEffects()
        {
            if (EffectsListBox.Items.Count == 0)
            {
                return;
            }
            using (var form = new EditForm())
            {
                form.Text = "効果の編集";

                form.FormHelper = this.FormHelper;
                var list = new List<object>();
                foreach (ListBoxItem item in EffectsListBox.Items)
                {
                    list.Add(item.Value);
                }
                form.SetTarget(list);
                form.ShowDialog();
            }

        }

        private void AddNewToolStripButton_Click(object sender, EventArgs e)
        {
            // The selected effects are appended to the end of the list. The returned collection is
            // enumerated, so it must not be null.
            var effects = FormHelper.ShowSelectEffectForm();

            foreach (var item in effects)
            {
                EffectsListBox.Items.Add(new ListBoxItem(item));
            }

        }

        private void RemoveToolStripButton_Click(object sender, EventArgs e)
        {
            Remove();
        }
        private void EffectsListBox_DoubleClick(object sender, EventArgs e)
        {
            EditEffects();
        }

        private void CopyToolStripButton_Click(object sender, EventArgs e)
        {
            // Copying needs exactly one selected effect; with none or several it does nothing.
            if (!HasOnlyOneSelectedItem())
            {
                return;
            }

            Copy();

        }
        private void Copy()
        {
            var selectedItem = (ListBoxItem)EffectsListBox.SelectedItem;
            var effect = (IEffect)selectedItem.Value;
            // Storing a clone keeps later edits in this list from changing what is on the
            // clipboard.
            FormHelper.ClipBoard.Value = effect.Clone();

        }

        private void Remove()
        {
            EffectsListBox.RemoveSelectedItems();
        }

        private bool HasOnlyOneSelectedItem()
        {
            return EffectsListBox.SelectedItems.Count == 1;
        }

        private void PasteToolStripButton_Click(object sender, EventArgs e)
        {
            // Clipboard contents that are not an IEffect are ignored. Each paste clones again, so
            // repeated pastes give independent effects.
            var effect = FormHelper.ClipBoard.Value as IEffect;
            if (effect != null)
            {
                var item = new ListBoxItem(effect.Clone());

                // With a selection, the paste goes before the lowest selected item: if index 2 is
                // selected, the new effect takes index 2 and the old one moves to 3. SelectedIndex
                // is -1 when nothing is selected, so the paste is appended.
                if (0 <= EffectsListBox.SelectedIndex)
                {
                    EffectsListBox.Items.Insert(EffectsListBox.SelectedIndex, item);
                }
                else
                {
                    EffectsListBox.Items.Add(item);
                }
            }
        }

        private void CutToolStripButton_Click(object sender, EventArgs e)
        {
            if (!HasOnlyOneSelectedItem())
            {
                return;
            }

            // Copy must run first, because Remove drops the selected item that Copy reads.
            Copy();
            Remove();

        }

        private void EffectsListBox_KeyDown(object sender, KeyEventArgs e)
        {
            // Plain Enter, without Shift, Control or Alt, opens the same all-effects editor as a
            // double-click.
            if (e.KeyCode == Keys.Enter && (!e.Shift && !e.Control && !e.Alt))
            {
                EditEffects();
            }
        }


    }
}
