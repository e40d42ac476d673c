/*
 * Edits the child conditions of a ComplexCondition as a vertical list of framed items, one child
 * controller per condition, each with its own copy and delete buttons, under a toolbar for adding
 * a new condition or pasting one. Reading the base Control runs CreateControl first, so
 * ConditionsPanel exists, and then UpdateToControl, which fills the list with clones of the
 * target's conditions. Edits stay in the child controllers' own cloned targets until
 * UpdateToTarget rebuilds the target from them. Copy and paste go through the FormHelper's shared
 * ClipBoard, and the FormHelper's Factory picks each child's controller.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using Velnelia.IO.FileManipulation;
using Velnelia.Windows.Forms.AutoGeneration;

namespace FileArrangement.App
{
    /// <summary>
    /// And / Or の子条件の一覧を編集する。子条件は追加・削除・コピー・貼り付けができる。
    /// </summary>
    public class ComplexConditionController : Controller
    {
        /// <summary>
        /// The order of this list is the order of the items on screen and the order in which
        /// UpdateToTarget writes the conditions back.
        /// </summary>
        private readonly List<Controller> ConditionControllers = new List<Controller>();
        private string TitleTextStore = string.Empty;

        public ComplexConditionController(object target, FormHelper formHelper)
            : base(target)
        {
            this.FormHelper = formHelper;
        }

        public FormHelper FormHelper { get; private set; }

        /// <summary>
        /// Read only in CreateControl, so a value set after Control has first been read does not
        /// change the shown title.
        /// </summary>
        protected string TitleText
        {
            get { return TitleTextStore; }
            set { TitleTextStore = value; }
        }

        private ComplexCondition CastedTarget
        {
            get { return (ComplexCondition)this.Target; }
        }

        private FlowLayoutPanel Root { get; set; }
        private FlowLayoutPanel ConditionsPanel;

        public override void UpdateToTarget()
        {
            // The target is rebuilt from scratch, so conditions deleted in the list disappear and
            // the list order becomes the stored order.
            this.CastedTarget.Clear();
            foreach (Controller controller in this.ConditionControllers)
            {
                // Each child first writes its control values into its own target, so the clone
                // taken next holds the current edits.
                controller.UpdateToTarget();
                // Storing a clone keeps the target from sharing objects with the child
                // controllers, so later edits in the list do not reach the target until the next
                // UpdateToTarget.
                this.CastedTarget.Add(((ICondition)controller.Target).Clone());
            }
        }

        public override void UpdateToControl()
        {
            // ToArray gives a snapshot, because RemoveCondition removes from ConditionControllers
            // and changing a List while enumerating it throws InvalidOperationException.
            foreach (Controller controller in this.ConditionControllers.ToArray())
            {
                this.RemoveCondition(controller);
            }
            foreach (ICondition condition in this.CastedTarget)
            {
                // Clones are edited so that Cancel-style discarding works: the target's own
                // conditions stay untouched until UpdateToTarget.
                this.AddCondition(condition.Clone());
            }
        }

        public override bool IsValidControlValues()
        {
            // TrueForAll on an empty list returns true, so a condition with no children counts as
            // valid.
            return this.ConditionControllers.TrueForAll(controller => controller.IsValidControlValues());
        }

        protected override Control CreateControl()
        {
            this.Root = new FlowLayoutPanel() { FlowDirection = FlowDirection.TopDown, WrapContents = false, AutoSize = true, AutoScroll = true, MinimumSize = new System.Drawing.Size(500, 200) };
            Label title = new Label() { Text = this.TitleText, BackColor = System.Drawing.Color.White, AutoSize = true };
            ToolStrip m = new ToolStrip();
            m.Items.Add(CreateButton("追加", Properties.Resources.file_new_b, delegate { this.AddNewCondition(); }));
            m.Items.Add(CreateButton("貼り付け追加", Properties.Resources.paste_bl_1_b, delegate { this.PasteCondition(); }));
            this.ConditionsPanel = new FlowLayoutPanel() { FlowDirection = FlowDirection.TopDown, WrapContents = false, AutoSize = true };

            this.Root.Controls.Add(title);
            this.Root.Controls.Add(m);
            this.Root.Controls.Add(this.ConditionsPanel);

            return this.Root;
        }

        private static ToolStripButton CreateButton(string text, System.Drawing.Icon icon, EventHandler click)
        {
            ToolStripButton button = new ToolStripButton() { Text = text, Image = icon.ToBitmap() };
            button.Click += click;
            return button;
        }

        private void AddNewCondition()
        {
            ICondition c = this.FormHelper.ShowSelectConditionForm();
            if (c != null)
            {
                this.AddCondition(c);
            }
        }

        private void PasteCondition()
        {
            // A null or non-condition clipboard value fails the is test and nothing is added.
            if (this.FormHelper.ClipBoard.Value is ICondition)
            {
                ICondition c = (ICondition)this.FormHelper.ClipBoard.Value;
                // Cloning on every paste lets the same clipboard value be pasted several times as
                // independent conditions.
                this.AddCondition(c.Clone());
            }
        }

        private void CopyCondition(Controller controller)
        {
            // Writing the child's control values first makes the copy reflect what is on screen
            // rather than the last stored state.
            controller.UpdateToTarget();
            ICondition c = (ICondition)controller.Target;
            // The clone keeps later edits of this item from changing what is on the clipboard.
            this.FormHelper.ClipBoard.Value = c.Clone();
        }

        private void AddCondition(ICondition condition)
        {
            // Reading controller.Control below makes this child build its controls and show the
            // given condition.
            Controller controller = this.FormHelper.Factory.Create(condition);
            this.ConditionControllers.Add(controller);

            ToolStrip m = new ToolStrip();
            // The delegates capture this controller, so each item's buttons act on their own item
            // only.
            m.Items.Add(CreateButton("コピー", Properties.Resources.copy_b, delegate { this.CopyCondition(controller); }));
            m.Items.Add(CreateButton("削除", Properties.Resources.delete_b, delegate { this.RemoveCondition(controller); }));
            // RemoveCondition relies on this wrapper being the Parent of the child's control.
            FlowLayoutPanel item = new FlowLayoutPanel() { FlowDirection = FlowDirection.TopDown, WrapContents = false, AutoSize = true, BorderStyle = BorderStyle.FixedSingle };
            item.Controls.Add(m);
            item.Controls.Add(controller.Control);
            this.ConditionsPanel.Controls.Add(item);
        }

        private void RemoveCondition(Controller controller)
        {
            this.ConditionControllers.Remove(controller);
            // The wrapper panel made in AddCondition; it holds the item's toolbar and the child's
            // control.
            Control item = controller.Control.Parent;
            this.ConditionsPanel.Controls.Remove(item);
            // Disposing the wrapper also disposes the controls inside it, including the child's
            // control.
            item.Dispose();
        }
    }
}
