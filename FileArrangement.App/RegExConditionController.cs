/*
 * Editor for regular-expression conditions. Its pattern history is a static list, so every such
 * editor shares it.
 */
using System;
using System.Collections.Generic;
using Velnelia.IO.FileManipulation;
using Velnelia.Windows.Forms.AutoGeneration;

using System.Windows.Forms;

namespace FileArrangement.App
{
    public class RegExConditionController : TextConditionController
    {
        public RegExConditionController(object target)
            : base(target)
        {
            TitleText = "正規表現比較";
        }

        protected override void SavePatternHistory()
        {
            // Same rule as the plain text editor but with a separate history, so the two kinds of
            // pattern never mix. An empty pattern adds nothing, and a known one is not moved to
            // the front.
            if (this.CastedTarget.Pattern != string.Empty && !TextConditionControllerHelper.RegExConditionPatternHistory.Contains(this.CastedTarget.Pattern))
            {
                TextConditionControllerHelper.RegExConditionPatternHistory.Insert(0, this.CastedTarget.Pattern);
            }
        }

        protected override void LoadPatternHistory()
        {
            this.PatternLabeledComboBox.ComboBox.Items.Clear();
            this.PatternLabeledComboBox.ComboBox.Items.AddRange(TextConditionControllerHelper.RegExConditionPatternHistory.ToArray());
        }
    }
}
