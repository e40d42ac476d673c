/*
 * Editor for plain text-match conditions. Its pattern history is a static list, so every such
 * editor shares it.
 */
using System;
using System.Collections.Generic;
using Velnelia.IO.FileManipulation;
using Velnelia.Windows.Forms.AutoGeneration;
using System.Windows.Forms;
using Velnelia.Windows.Forms;

namespace FileArrangement.App
{
    public class NormalTextConditionController : TextConditionController
    {
        public NormalTextConditionController(object target)
            : base(target)
        {
            TitleText = "文字列比較";
        }

        protected override void SavePatternHistory()
        {
            // Blank patterns are skipped and a repeat is not moved. For example, history [a, b]
            // stays the same when b is saved and becomes [c, a, b] when c is saved.
            if (this.CastedTarget.Pattern != string.Empty && !TextConditionControllerHelper.NormalTextConditionPatternHistory.Contains(this.CastedTarget.Pattern))
            {
                TextConditionControllerHelper.NormalTextConditionPatternHistory.Insert(0, this.CastedTarget.Pattern);
            }
        }

        protected override void LoadPatternHistory()
        {
            this.PatternLabeledComboBox.ComboBox.Items.Clear();
            this.PatternLabeledComboBox.ComboBox.Items.AddRange(TextConditionControllerHelper.NormalTextConditionPatternHistory.ToArray());
        }

    }
}
