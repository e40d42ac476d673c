/*
 * Drives the rule editors the way a user does: each test builds a HostHelper and a FormHelper over
 * it, opens a form or controller on a plug-in object, presses its tool-strip or OK buttons through
 * the Window helpers, and then asserts on the original object. That final check is what matters,
 * because every assertion reads the target the editor was given, so each test passes only if the
 * editor wrote its controls' values back to that same object. Conditions and effects come from the
 * host's type lists, so whichever plug-ins the host found decide what the factory test expects.
 */
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using FileArrangement.Plugins;
using Velnelia.IO.FileManipulation;
using Velnelia.Windows.Forms;
using Velnelia.Windows.Forms.AutoGeneration;
using Xunit;
using static FileArrangement.App.Tests.Window;

namespace FileArrangement.App.Tests
{
    public class EditorTests
    {
        /// <summary>
        /// The host is set up before the FormHelper is built on it, and it is handed back as well
        /// so that tests can read its condition, effect and general type lists.
        /// </summary>
        private static FormHelper CreateFormHelper(out HostHelper host)
        {
            host = new HostHelper();
            host.SetUp();
            return new FormHelper(host);
        }

        /// <summary>
        /// Single throws when no type, or more than one type, in the list has this simple name, so
        /// a renamed or duplicated plug-in fails here rather than giving the wrong object.
        /// </summary>
        private static object CreatePlugin(List<TypeInformation> list, string name)
        {
            return list.Single(information => information.Type.Name == name).Create();
        }

        [Fact]
        public void FactoryPicksTheControllerOfEveryConditionEffectAndGeneral()
        {
            HostHelper host;
            FormHelper helper = CreateFormHelper(out host);
            // Keys are simple type names and values are controller class names. A type with no
            // controller of its own maps to PropertyGridController, as the elements macro and the
            // two controller helper types do.
            var expected = new Dictionary<string, string>
            {
                { "AndCondition", "AndConditionController" }, { "OrCondition", "OrConditionController" },
                { "NotCondition", "NotConditionController" }, { "NormalTextCondition", "NormalTextConditionController" },
                { "RegExCondition", "RegExConditionController" }, { "TrueCondition", "TrueConditionController" },
                { "FalseCondition", "FalseConditionController" }, { "SizeCondition", "SizeConditionController" },
                { "DateTimeMacroEffect", "DateTimeMacroEffectController" }, { "RegExMacroEffect", "RegExMacroEffectController" },
                { "SameFileNameWorkEffect", "SameFileNameWorkEffectController" }, { "FileNameElementsMacroEffect", "PropertyGridController" },
                { "TextConditionControllerHelper", "PropertyGridController" }, { "RegExMacroEffectControllerHelper", "PropertyGridController" },
            };
            var all = host.ConditionTypeInformations.Concat(host.EffectTypeInformations).Concat(host.GeneralTypeInformations).ToList();
            // Comparing the sorted name lists first means an added, missing or duplicated plug-in
            // type fails on this line, before the indexer lookup below could throw
            // KeyNotFoundException.
            Assert.Equal(expected.Keys.OrderBy(k => k), all.Select(information => information.Type.Name).OrderBy(k => k));

            foreach (TypeInformation information in all)
            {
                Controller controller = helper.Factory.Create(information.Create());
                Assert.Equal(expected[information.Type.Name], controller.GetType().Name);
                Assert.NotNull(controller.Control);
            }
        }

        [Fact]
        public void AndOrAndNotEditorsWriteTheirChildrenBack()
        {
            HostHelper host;
            FormHelper helper = CreateFormHelper(out host);
            AndCondition and = new AndCondition { new TrueCondition(), new NotCondition { Condition = new FalseCondition() } };
            Controller controller = helper.Factory.Create(and);
            Control control = controller.Control;

            // The clipboard holds an OrCondition, so the paste-add button should append it as a
            // third child of the AndCondition.
            helper.ClipBoard.Value = new OrCondition { new RegExCondition { Pattern = "x" } };
            ClickButton(control, "貼り付け追加");
            ClickButton(control, "削除");
            // The assertions read the AndCondition only after UpdateToTarget has copied the
            // editor's children back into it.
            controller.UpdateToTarget();

            // The target starts as True and Not(False). After the paste and the delete it holds
            // Not then Or, so the delete removed the TrueCondition at index 0 and the pasted
            // OrCondition kept its own child.
            Assert.Equal(2, and.Count);
            Assert.IsType<FalseCondition>(Assert.IsType<NotCondition>(and[0]).Condition);
            Assert.Equal("x", Assert.IsType<RegExCondition>(Assert.IsType<OrCondition>(and[1]).Single()).Pattern);
            Assert.True(controller.IsValidControlValues());
        }

        [Fact]
        public void ConditionEditorReturnsThePastedCondition()
        {
            HostHelper host;
            FormHelper helper = CreateFormHelper(out host);
            using (ConditionEditForm form = new ConditionEditForm { FormHelper = helper, HostHelper = host })
            {
                form.Show();
                form.SetCondition(new TrueCondition());
                helper.ClipBoard.Value = new NormalTextCondition { Pattern = "report" };
                // The paste-change button replaces the TrueCondition given to SetCondition with
                // the NormalTextCondition on the clipboard, so Result must return that pasted
                // object and not the one the form was opened with.
                Field<ToolStripButton>(form, "PasteChangeToolStripButton").PerformClick();
                Field<OKCancelPanel>(form, "okCancelPanel1").OKButton.PerformClick();

                Assert.Equal(DialogResult.OK, form.DialogResult);
                Assert.Equal("report", Assert.IsType<NormalTextCondition>(form.Result).Pattern);
            }
        }

        [Fact]
        public void EditFormWritesEveryTargetBackOnOk()
        {
            HostHelper host;
            FormHelper helper = CreateFormHelper(out host);
            // The effects are built from the host's type information as plain objects, which is
            // why their Format property is read back by reflection below.
            object first = CreatePlugin(host.EffectTypeInformations, "DateTimeMacroEffect");
            object second = CreatePlugin(host.EffectTypeInformations, "DateTimeMacroEffect");
            using (EditForm form = new EditForm { FormHelper = helper })
            {
                form.Show();
                form.SetTarget(new List<object> { first, second });
                // Every text box on the form gets "yy", so whichever box is bound to Format is
                // covered without knowing its name.
                foreach (LabeledTextBox box in All<LabeledTextBox>(form)) box.TextBox.Text = "yy";
                Field<OKCancelPanel>(form, "OKCancelPanel1").OKButton.PerformClick();
            }
            // One OK click must update both targets, not only the first one in the list.
            Assert.Equal("yy", first.GetType().GetProperty("Format").GetValue(first));
            Assert.Equal("yy", second.GetType().GetProperty("Format").GetValue(second));
        }

        [Fact]
        public void RuleSetEditorMovesAndRemovesTheSelectedRules()
        {
            HostHelper host;
            FormHelper helper = CreateFormHelper(out host);
            RuleSet ruleSet = new RuleSet { Name = "set" };
            foreach (string name in new[] { "a", "b", "c", "d" }) ruleSet.Rules.Add(new Rule { Name = name });
            using (RuleSetEditForm form = new RuleSetEditForm { FormHelper = helper, HostHelper = host })
            {
                form.Show();
                form.Target = ruleSet;
                ListBox rules = Field<ListBox>(form, "RulesListBox");
                // Rules a and c are selected. Moving them up gives a,c,b,d, because a is already
                // at the top and only c can swap with b.
                rules.SetSelected(0, true);
                rules.SetSelected(2, true);

                Field<ToolStripButton>(form, "UpToolStripButton").PerformClick();
                Assert.Equal("a,c,b,d", string.Join(",", rules.Items.Cast<object>()));
                // The selection follows the moved items: c passes b and then a passes b, which
                // turns a,c,b,d into b,a,c,d.
                Field<ToolStripButton>(form, "DownToolStripButton").PerformClick();
                Assert.Equal("b,a,c,d", string.Join(",", rules.Items.Cast<object>()));
                Field<ToolStripButton>(form, "RemoveToolStripButton").PerformClick();
                Field<OKCancelPanel>(form, "OKCancelPanel1").OKButton.PerformClick();

                // The remove button drops the still-selected a and c, and OK writes the remaining
                // b,d into the RuleSet.
                Assert.Equal("b,d", string.Join(",", ruleSet.Rules.Select(rule => rule.Name)));
            }
        }

        [Fact]
        public void RuleEditorWritesItsFieldsAndEditedEffectsBack()
        {
            HostHelper host;
            FormHelper helper = CreateFormHelper(out host);
            Rule rule = new Rule { Name = "old", Condition = new TrueCondition() };
            rule.Effects.Add((IEffect)CreatePlugin(host.EffectTypeInformations, "DateTimeMacroEffect"));
            rule.Effects.Add((IEffect)CreatePlugin(host.EffectTypeInformations, "SameFileNameWorkEffect"));
            using (RuleEditForm form = new RuleEditForm { FormHelper = helper, HostHelper = host })
            {
                form.Show();
                form.Target = rule;
                Field<LabeledTextBox>(form, "NameLabeledTextBox").TextBox.Text = "new";
                Field<BrowseField.BrowseField>(form, "DestinationBrowseField").Text = "/tmp/dst";
                Field<LabeledTextBox>(form, "NewNamePatternLabeledTextBox").TextBox.Text = "<name>";
                ListBox effects = Field<ListBox>(form, "EffectsListBox");
                // Index 0 is the DateTimeMacroEffect. Cutting it leaves only
                // SameFileNameWorkEffect, and pasting it back puts it after that effect.
                effects.SetSelected(0, true);
                Field<ToolStripButton>(form, "CutToolStripButton").PerformClick();
                Field<ToolStripButton>(form, "PasteToolStripButton").PerformClick();
                // Index 1 is now the pasted DateTimeMacroEffect. Copying and pasting it adds a
                // second instance, which gives the three-effect order asserted below.
                effects.SetSelected(1, true);
                Field<ToolStripButton>(form, "CopyToolStripButton").PerformClick();
                Field<ToolStripButton>(form, "PasteToolStripButton").PerformClick();
                Field<OKCancelPanel>(form, "OKCancelPanel1").OKButton.PerformClick();
            }
            Assert.Equal("new", rule.Name);
            Assert.Equal("/tmp/dst", rule.Destination);
            Assert.Equal("<name>", rule.NewNamePattern);
            // The Condition was never edited, so it must still be the TrueCondition the rule
            // started with.
            Assert.IsType<TrueCondition>(rule.Condition);
            Assert.Equal(new[] { "SameFileNameWorkEffect", "DateTimeMacroEffect", "DateTimeMacroEffect" }, rule.Effects.Select(effect => effect.GetType().Name));
        }
    }
}
