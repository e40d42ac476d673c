/*
 * Shared UI services for the condition editors. It builds the controller-factory chain that maps a
 * condition or effect object to its editor controller, and it holds the clipboard used by copy and
 * paste. It also shows the dialogs for choosing conditions or effects, entering a name, confirming
 * an action and listing type information. The chain is built once, in the constructor, from the
 * HostHelper type-information lists, so types added to those lists later get no factory of their
 * own.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using FileArrangement;
using Velnelia.IO.FileManipulation;
using Velnelia.Windows.Forms.AutoGeneration;
using FileArrangement.Plugins;


namespace FileArrangement.App
{
    public class FormHelper
    {
        private readonly HostHelper HostHelper;

        public FormHelper(HostHelper helper)
        {
            this.HostHelper = helper;
            this.SetUp();
        }

        private MyClipBoard ClipBoardStore = new MyClipBoard();
        public MyClipBoard ClipBoard
        {
            get { return ClipBoardStore; }
            set { ClipBoardStore = value; }
        }

        public ControllerFactory Factory { get; private set; }

        public string ShowNameInputBox(string prompt)
        {
            // InputBox returns an empty string when cancelled, so after Trim a cancel and an
            // all-blank entry both give an empty string.
            string result = Microsoft.VisualBasic.Interaction.InputBox(prompt, "名前を入力して下さい");
            result = result.Trim();
            return result;
        }

        public bool ShowConfirmBox(IWin32Window owner, string message)
        {
            DialogResult r = MessageBox.Show(owner, message, "確認", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1);
            // Only the OK button gives true; Cancel, or closing the box, gives false.
            return (r == DialogResult.OK);
        }

        private void SetUp()
        {
            SetUpFactory();
        }

        private void SetUpFactory()
        {
            // Chain order decides which factory handles a type. NormalTextCondition comes first,
            // then plugin condition, effect and general types that carry a controller attribute,
            // then the built-in condition types, with DefaultControllerFactory at the tail.
            this.Factory = new TypeRegisterControllerFactory(typeof(NormalTextCondition), typeof(NormalTextConditionController));
            ControllerFactory current = this.Factory;

            current = SetUpTypeRegisterFactories(this.HostHelper.ConditionTypeInformations, current);
            current = SetUpTypeRegisterFactories(this.HostHelper.EffectTypeInformations, current);
            current = SetUpTypeRegisterFactories(this.HostHelper.GeneralTypeInformations, current);
            
            current = current.SetNext(new TypeRegisterControllerFactory(typeof(RegExCondition), typeof(RegExConditionController)));
            current = current.SetNext(new TypeRegisterControllerFactory(typeof(TrueCondition), typeof(TrueConditionController)));
            current = current.SetNext(new TypeRegisterControllerFactory(typeof(FalseCondition), typeof(FalseConditionController)));
            // The composite factories receive this helper, so the controllers they build reach the
            // same chain and clipboard.
            current = current.SetNext(new AndConditionControllerFactory(this));
            current = current.SetNext(new OrConditionControllerFactory(this));
            current = current.SetNext(new NotConditionControllerFactory(this));

            // The return value is not kept because no factory is attached after this one.
            current.SetNext(new DefaultControllerFactory());

        }

        private ControllerFactory SetUpTypeRegisterFactories(List<TypeInformation> informations, ControllerFactory current)
        {

            // A type without a ControllerSpecificationAttribute adds no link. For example, if only
            // one of three plugin types has the attribute, one factory is appended and current
            // moves once.
            foreach (TypeInformation tInfo in informations)
            {
                Type controllerType = GetControllerTypeWithAttribute(tInfo.Type);
                if (controllerType != null)
                {
                    TypeRegisterControllerFactory factory = new TypeRegisterControllerFactory(tInfo.Type, controllerType);
                    current = current.SetNext(factory);
                }
            }

            return current;
        }

        private Type GetControllerTypeWithAttribute(Type target)
        {
            // Because inherit is false, an attribute on a base class is ignored; when several are
            // present, only the first is used.
            Object[] ary = target.GetCustomAttributes(typeof(ControllerSpecificationAttribute), false);

            if (ary.Length == 0)
            {
                return null;
            }
            else
            {
                ControllerSpecificationAttribute a = (ControllerSpecificationAttribute)ary[0];
                return a.Controller;
            }
        }

        #region show form

        public ICondition ShowSelectConditionForm()
        {
            ICondition result = null;

            using (TypeInformationSelectForm f = new TypeInformationSelectForm())
            {
                f.SetTypeInformations(this.HostHelper.ConditionTypeInformations);
                f.Text = "条件選択";
                if (f.ShowDialog() == DialogResult.OK)
                {
                    // Returns null when the dialog is cancelled or the selection count is anything
                    // other than one.
                    if (f.Result.Count == 1)
                    {
                        result = (ICondition)f.Result[0].Create();
                    }
                }
            }

            return result;
        }

        public FileArrangement.Plugins.IEffect[] ShowSelectEffectForm()
        {
            using (TypeInformationSelectForm f = new TypeInformationSelectForm() )
	        {
                f.SetTypeInformations(this.HostHelper.EffectTypeInformations);
                f.Text = "効果選択";
                // Multi-select lets the user pick several effects, and each chosen type is
                // instantiated once.
                f.SelectionMode = SelectionMode.MultiExtended;
                if (f.ShowDialog() == DialogResult.OK)
                {
                    List<IEffect> l = new List<IEffect>();

                    foreach (TypeInformation tInfo in f.Result)
                    {
                        l.Add((IEffect)tInfo.Create());
                    }

                    return l.ToArray();
                }
	        }

            // Cancel yields an empty array, never null, so callers can iterate the result
            // directly.
            return new IEffect[] { };
        }

        #endregion

        public void ShowTypeInformations(List<TypeInformation> list, string caption)
        {
            using (TypeInformationsListUpForm f = new TypeInformationsListUpForm())
            {
                f.Initialize(list);
                f.Text = caption;
                f.ShowDialog();
            }
        }
    }
}
