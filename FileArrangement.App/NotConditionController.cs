/*
 * Editor for a negated condition. It hosts one nested editor, built by the FormHelper factory
 * chain, in a panel under a title and a toolbar for changing, copying and pasting the inner
 * condition. A condition loaded from the target or the clipboard is cloned before it is edited.
 * The NotCondition changes only when UpdateToTarget stores a clone of the edited inner condition.
 * Validation is delegated to the nested editor.
 */
using System;
using Velnelia.Windows.Forms.AutoGeneration;
using Velnelia.IO.FileManipulation;

using System.Windows.Forms;

namespace FileArrangement.App
{
    public class NotConditionController : Controller
    {

        /// <summary>
        /// Null until an inner condition is loaded, chosen or pasted.
        /// </summary>
        private Controller ConditionController;
        public FormHelper FormHelper { get; private set; }

        public NotConditionController(object target, FormHelper formHelper)
            : base(target)
        {
            this.FormHelper = formHelper;
        }

        private NotCondition CastedTarget
        {
            get { return (NotCondition)this.Target; }
        }

        private FlowLayoutPanel Root { get; set; }
        private Panel ConditionPanel;

        public override void UpdateToTarget()
        {
            // With no inner editor, the target's Condition is left as it was.
            if (this.ConditionController != null)
            {
                this.ConditionController.UpdateToTarget();
                ICondition c = (ICondition)this.ConditionController.Target;
                // A clone is stored, not the nested editor's own target object.
                this.CastedTarget.Condition = c.Clone();
            }
        }

        public override void UpdateToControl()
        {
            // A null inner condition leaves the panel as it is, either empty or still showing the
            // current editor.
            if (this.CastedTarget.Condition != null)
            {
                SetCondition(this.CastedTarget.Condition.Clone());
            }
        }

        public override bool IsValidControlValues()
        {
            if (this.ConditionController != null)
            {
                return this.ConditionController.IsValidControlValues();
            }
            else
            {
                // An empty Not, with no inner editor, counts as valid.
                return true;
            }
        }

        protected override Control CreateControl()
        {
            // SetCondition adds to ConditionPanel, which is assigned only here, so this control
            // must exist before any condition is set. The top-down flow without wrapping stacks
            // the title, toolbar and inner editor vertically.
            this.Root = new FlowLayoutPanel() { FlowDirection = FlowDirection.TopDown, WrapContents = false, AutoSize = true, AutoScroll = true, MinimumSize = new System.Drawing.Size(500, 200) };
            Label title = new Label() { Text = "Not", BackColor = System.Drawing.Color.White, AutoSize = true };
            ToolStrip m = CreateManipulationToolStrip();
            this.ConditionPanel = new Panel() { AutoSize = true };


            Root.Controls.Add(title);
            Root.Controls.Add(m);
            Root.Controls.Add(this.ConditionPanel);

            return Root;
        }


        private ToolStrip CreateManipulationToolStrip()
        {
            ToolStrip result = new ToolStrip();
            ToolStripButton changeToolStripButton = new ToolStripButton() { Text = "変更", Image = Properties.Resources.note_l_b.ToBitmap() };
            ToolStripButton copyToolStripButton = new ToolStripButton() { Text = "コピー", Image = Properties.Resources.copy_b.ToBitmap()};
            ToolStripButton pasteButton = new ToolStripButton() { Text = "貼り付け変更", Image = Properties.Resources.paste_bl_1_b.ToBitmap() };

            changeToolStripButton.Click += new EventHandler(changeToolStripButton_Click);
            copyToolStripButton.Click += new EventHandler(copyToolStripButton_Click);
            pasteButton.Click += new EventHandler(pasteButton_Click);

            result.Items.Add(changeToolStripButton);
            result.Items.Add(copyToolStripButton);
            result.Items.Add(pasteButton);

            return result;
        }

        void pasteButton_Click(object sender, EventArgs e)
        {
            // The clipboard getter never returns null, so a failed type test is the only case in
            // which paste does nothing.
            if (this.FormHelper.ClipBoard.Value is ICondition)
            {
                ICondition c = (ICondition)this.FormHelper.ClipBoard.Value;
                this.SetCondition(c.Clone());
            }
        }

        void changeToolStripButton_Click(object sender, EventArgs e)
        {
            ICondition c = this.FormHelper.ShowSelectConditionForm();

            // A cancelled selection, or one without exactly one type, keeps the current inner
            // editor.
            if (c == null)
            {
                return;
            }

            this.SetCondition(c);
        }

        void copyToolStripButton_Click(object sender, EventArgs e)
        {
            if (this.ConditionController != null)
            {
                // The nested editor's values are flushed first, so the clone holds what is on
                // screen.
                this.ConditionController.UpdateToTarget();
                ICondition c = (ICondition)this.ConditionController.Target;
                this.FormHelper.ClipBoard.Value = c.Clone();
            }
        }

        private void SetCondition(ICondition condition)
        {
            if (this.ConditionController != null)
            {
                // Clear only detaches the old editor's control, so it is disposed explicitly
                // before the new controller replaces it.
                this.ConditionPanel.Controls.Clear();
                this.ConditionController.Control.Dispose();
            }

            this.ConditionController = this.FormHelper.Factory.Create(condition);

            // No Dock is set here; the auto-sized panel grows to fit the editor instead.
            this.ConditionPanel.Controls.Add(this.ConditionController.Control);
        }


    }
}
