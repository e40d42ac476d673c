/*
 * Keeps the regex pattern history in one static list shared by every controller, and saves it to a
 * UTF-8 text file beside the plugin assembly. The constructor fixes the file path. Load appends up
 * to the first 50 saved entries to the list, and UnLoad writes the whole list back.
 */
using System.IO;
using System.Reflection;
using System.Collections.Generic;
using Velnelia.IO;
using Velnelia.Collections.Specialized;
using FileArrangement.Plugins;

namespace FileArrangement.Plugins.Common
{
    public class RegExMacroEffectControllerHelper : IGeneral
    {
        private static List<string> HistoryStore;

        public static List<string> History
        {
            get
            {
                // The list is created on first use, and a null assigned through the setter is
                // replaced on the next read.
                if (HistoryStore == null)
                {
                    HistoryStore = new List<string>();
                }
                return HistoryStore;
            }
            set
            {
                HistoryStore = value;
            }
        }

        private readonly string FileName;

        public RegExMacroEffectControllerHelper()
        {
            FileName = this.GetFileName();
        }


        public void Load()
        {
            if (File.Exists(FileName))
            {
                var loaded = new StringList(FileName, System.Text.Encoding.UTF8);
                for (int i = 0; i < loaded.Count; i++)
                {
                    // Only indices 0 to 49 are added; since the newest entries are stored first,
                    // these are the 50 most recent.
                    if (i >= 50) return;
                    History.Add(loaded[i]);
                }
            }
        }

        public void UnLoad()
        {
            var saved = new StringList();
            saved.AddRange(History);
            saved.SaveToFile(FileName, System.Text.Encoding.UTF8);
        }

        private string GetFileName()
        {
            var pluginAssembly = System.Reflection.Assembly.GetExecutingAssembly();
            var pluginsDir = Directory.GetParent(pluginAssembly.Location);
            return PathUtils.Combine(pluginsDir.FullName, "RegExMacroEffectPatternHistory.dat");
        }
    }
}
