/*
 * A built-in general that keeps the pattern history for the text and regex conditions in two UTF-8
 * files beside the executing assembly. Load reads up to the first 50 lines of each existing file
 * into static lists, which every instance shares. UnLoad writes the full lists back. HostHelper's
 * SetUp and TearDown drive these two calls. Load appends without clearing, so loading twice
 * duplicates entries.
 */
using System.Collections.Generic;
using System.Reflection;
using System.Text;
using FileArrangement.Plugins;
using Velnelia.Collections.Specialized;
using System.IO;
using Velnelia.IO;

namespace FileArrangement
{
	public class TextConditionControllerHelper : IGeneral
	{
		private static List<string> NormalTextConditionPatternHistoryStore = null;

		private static List<string> RegExConditionPatternHistoryStore = null;

		private readonly string NormalTextConditionPatternHistoryFileName;

		private readonly string RegExConditionPatternHistoryFileName;

		public static List<string> RegExConditionPatternHistory
		{
			get
			{
				if (RegExConditionPatternHistoryStore == null)
				{
					RegExConditionPatternHistoryStore = new List<string>();
				}
				return RegExConditionPatternHistoryStore;
			}
			set
			{
				RegExConditionPatternHistoryStore = value;
			}
		}

		public static List<string> NormalTextConditionPatternHistory
		{
			get
			{
				if (NormalTextConditionPatternHistoryStore == null)
				{
					NormalTextConditionPatternHistoryStore = new List<string>();
				}
				return NormalTextConditionPatternHistoryStore;
			}
			set
			{
				NormalTextConditionPatternHistoryStore = value;
			}
		}

		/// <summary>
		/// The file paths are fixed when the object is created, next to the assembly that contains
		/// this class.
		/// </summary>
		public TextConditionControllerHelper()
		{
			NormalTextConditionPatternHistoryFileName = GetFileName("NormalTextConditionPatternHistory.dat");
			RegExConditionPatternHistoryFileName = GetFileName("RegExConditionPatternHistory.dat");
		}

		public void Load()
		{
			LoadHistory(NormalTextConditionPatternHistoryFileName, NormalTextConditionPatternHistory);
			LoadHistory(RegExConditionPatternHistoryFileName, RegExConditionPatternHistory);
		}

		public void UnLoad()
		{
			SaveHistory(NormalTextConditionPatternHistoryFileName, NormalTextConditionPatternHistory);
			SaveHistory(RegExConditionPatternHistoryFileName, RegExConditionPatternHistory);
		}

		/// <summary>
		/// The whole list is saved with no cap; the 50-entry limit applies only at the next Load.
		/// </summary>
		private void SaveHistory(string fileName, IEnumerable<string> history)
		{
			StringList lines = new StringList();
			lines.AddRange(history);
			lines.SaveToFile(fileName, Encoding.UTF8);
		}

		private void LoadHistory(string fileName, ICollection<string> history)
		{
			// With no file, the history list is left unchanged.
			if (!File.Exists(fileName))
			{
				return;
			}
			StringList lines = new StringList(fileName, Encoding.UTF8);
			// Only indexes 0 to 49 are added, then the loop stops. A file of 80 lines loads its
			// first 50, and a file of 10 lines loads all 10.
			for (int i = 0; i < lines.Count; i++)
			{
				if (50 > i)
				{
					history.Add(lines[i]);
					continue;
				}
				break;
			}
		}

		private string GetFileName(string name)
		{
			Assembly myAssembly = Assembly.GetExecutingAssembly();
			DirectoryInfo myDirectory = Directory.GetParent(myAssembly.Location);
			string dir = myDirectory.FullName;
			return PathUtils.Combine(dir, name);
		}
	}
}
