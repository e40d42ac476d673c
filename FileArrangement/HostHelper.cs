/*
 * Builds the host's plugin environment beside the executing assembly. SetUp resolves and creates
 * the Plugins and RuleSets folders, then fills the condition, effect and general type lists:
 * built-in entries first, then plugin DLL types found by PluginHelper. Each general type is then
 * instantiated and loaded. TearDown unloads those generals. SetUp must run first, because
 * PluginsDirectory stays null until it does and the plugin and deserializer helpers read it. The
 * lists are never cleared, so a second SetUp appends a second copy of every entry.
 */
using System.Collections.Generic;
using FileArrangement.Plugins;
using System.IO;
using System.Reflection;
using System.Xml.Serialization;
using Velnelia.IO;
using FileArrangement;
using Yaowi.Common.Serialization;
using Velnelia.IO.FileManipulation;

namespace FileArrangement
{
	public class HostHelper
	{
		public string PluginsDirectory { get; private set; }

		public string RuleSetsDirectory { get; private set; }

		/// <summary>
		/// Live instances created from GeneralTypeInformations during SetUp, in the same order.
		/// </summary>
		public List<IGeneral> Generals
		{
			get
			{
				return GeneralsStore;
			}
		}

		public List<TypeInformation> GeneralTypeInformations
		{
			get
			{
				return GeneralTypeInformationsStore;
			}
		}

		public List<TypeInformation> ConditionTypeInformations
		{
			get
			{
				return ConditionTypeInformationsStore;
			}
		}

		public List<TypeInformation> EffectTypeInformations
		{
			get
			{
				return EffectTypeInformationsStore;
			}
		}

		/// <summary>
		/// Called once, after every general has been created, so each general's Load runs with the
		/// full set already in the list.
		/// </summary>
		private void LoadAllGenerals()
		{
			foreach (IGeneral general in Generals)
			{
				general.Load();
			}
		}

		/// <summary>
		/// Calls UnLoad on each general in list order. For TextConditionControllerHelper, this is
		/// the step that writes its history files.
		/// </summary>
		private void UnLoadAllGenerals()
		{
			foreach (IGeneral general in Generals)
			{
				general.UnLoad();
			}
		}

		/// <summary>
		/// Directories come before plugins because plugin discovery scans PluginsDirectory, and
		/// PluginHelper throws if that folder is missing.
		/// </summary>
		public void SetUp()
		{
			SetUpDirectories();
			SetUpPlugins();
		}

		/// <summary>
		/// Calls UnLoad only. The generals stay in the list after TearDown.
		/// </summary>
		public void TearDown()
		{
			UnLoadAllGenerals();
		}

		private void SetUpDirectories()
		{
			PluginsDirectory = GetDirectory("Plugins");
			RuleSetsDirectory = GetDirectory("RuleSets");

			if (!Directory.Exists(PluginsDirectory))
			{
				Directory.CreateDirectory(PluginsDirectory);
			}
			if (!Directory.Exists(RuleSetsDirectory))
			{
				Directory.CreateDirectory(RuleSetsDirectory);
			}
		}

		/// <summary>
		/// Builds a path under the folder that holds the executing assembly, not under the process
		/// working directory. For example, an assembly in C:\App gives C:\App\Plugins.
		/// </summary>
		private string GetDirectory(string name)
		{
			Assembly myAssembly = Assembly.GetExecutingAssembly();
			DirectoryInfo myDirectory = Directory.GetParent(myAssembly.Location);
			string dir = myDirectory.FullName;
			return PathUtils.Combine(dir, name);
		}

		/// <summary>
		/// interfaceName is a full interface name such as typeof(ICondition).FullName. Only the top
		/// level of PluginsDirectory is scanned.
		/// </summary>
		public TypeInformation[] GetTypeInformations(string interfaceName)
		{
			return PluginHelper.GetTypeInformations(PluginsDirectory, interfaceName);
		}

		/// <summary>
		/// Holds the extension without a leading dot.
		/// </summary>
		public const string RuleSetExtension = "fars";

		private readonly List<TypeInformation> ConditionTypeInformationsStore = new List<TypeInformation>();

		private readonly List<TypeInformation> EffectTypeInformationsStore = new List<TypeInformation>();

		private readonly List<IGeneral> GeneralsStore = new List<IGeneral>();

		private readonly List<TypeInformation> GeneralTypeInformationsStore = new List<TypeInformation>();

		private void SetUpPlugins()
		{
			SetUpTypeInformations();
			SetUpGenerals();
		}

		private void SetUpGenerals()
		{
			foreach (TypeInformation typeInformation in GeneralTypeInformations)
			{
				Generals.Add((IGeneral)typeInformation.Create());
			}
			LoadAllGenerals();
		}

		/// <summary>
		/// Built-ins are added before plugin types, so they always come first in each list.
		/// </summary>
		private void SetUpTypeInformations()
		{
			SetUpBuiltinTypeInoformations();

			ConditionTypeInformations.AddRange(GetTypeInformations(typeof(ICondition).FullName));
			EffectTypeInformations.AddRange(GetTypeInformations(typeof(IEffect).FullName));
			GeneralTypeInformations.AddRange(GetTypeInformations(typeof(IGeneral).FullName));
		}

		/// <summary>
		/// The last argument, "Builtin", fills TypeInformation.Location, where plugin types instead
		/// carry their DLL path.
		/// </summary>
		private void SetUpBuiltinTypeInoformations()
		{
			ConditionTypeInformations.Add(new TypeInformation(typeof(AndCondition), "And", "全ての条件が満たされると真になります。条件を設定しない場合は偽になります", "sample_author", "1.00", "Builtin"));
			ConditionTypeInformations.Add(new TypeInformation(typeof(OrCondition), "Or", "いずれかの条件が満たされると真になります。条件を設定しない場合は偽になります", "sample_author", "1.00", "Builtin"));
			ConditionTypeInformations.Add(new TypeInformation(typeof(NotCondition), "Not", "条件の真偽を逆にします", "sample_author", "1.00", "Builtin"));
			ConditionTypeInformations.Add(new TypeInformation(typeof(NormalTextCondition), "文字列比較", "名前のみ、もしくはフルパスを対象にできます", "sample_author", "1.00", "Builtin"));
			ConditionTypeInformations.Add(new TypeInformation(typeof(RegExCondition), "正規表現比較", "名前のみ、もしくはフルパスを対象にできます", "sample_author", "1.00", "Builtin"));
			ConditionTypeInformations.Add(new TypeInformation(typeof(TrueCondition), "True", "常に真を返す", "sample_author", "1.00", "Builtin"));
			ConditionTypeInformations.Add(new TypeInformation(typeof(FalseCondition), "False", "常に偽を返す", "sample_author", "1.00", "Builtin"));

			GeneralTypeInformations.Add(new TypeInformation(typeof(TextConditionControllerHelper), "TextConditionControllerHelper", string.Empty, "sample_author", "1.00", "Builtin"));
		}

		/// <summary>
		/// Loads every DLL in PluginsDirectory and passes each assembly to the deserializer's
		/// RegisterAssembly. PluginsDirectory must already be set by SetUp.
		/// </summary>
		public XmlDeserializer GetXmlDeserializer()
		{
			XmlDeserializer ret = new XmlDeserializer();
			string[] dllFiles = Directory.GetFiles(PluginsDirectory, "*.dll");
			foreach (string dllFile in dllFiles)
			{
				Assembly assembly = Assembly.LoadFrom(dllFile);
				ret.RegisterAssembly(assembly);
			}
			return ret;
		}

		/// <summary>
		/// Sets the serializer to skip members marked with XmlIgnoreAttribute and to ignore the
		/// Serializable attribute.
		/// </summary>
		public Yaowi.Common.Serialization.XmlSerializer GetXmlSerializer()
		{
			Yaowi.Common.Serialization.XmlSerializer serializer = new Yaowi.Common.Serialization.XmlSerializer();
			serializer.SerializationIgnoredAttributeType = typeof(XmlIgnoreAttribute);
			serializer.IgnoreSerializableAttribute = true;
			return serializer;
		}
	}
}
