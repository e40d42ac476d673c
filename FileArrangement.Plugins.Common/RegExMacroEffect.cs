/*
 * Turns regular-expression capture groups into numbered macros. Prepare runs first for each file,
 * matching Pattern against either the file name or the full path and storing group n under key
 * "n". GetMacros then offers those keys and Calculate looks the values up, so the dictionary only
 * reflects the most recent Prepare. When no capture group results, the file is cancelled.
 */
using System;
using System.IO;
using System.Collections.Generic;
using Velnelia.IO.FileManipulation;
using Velnelia.IO;
using System.Text.RegularExpressions;

namespace FileArrangement.Plugins.Common
{
    [Serializable()]
    [Information("正規表現マクロ", "前方参照を利用するマクロです。例: <1>, <2>, ...<n>", "sample_author", "1.00")]
    [ControllerSpecification(typeof(RegExMacroEffectController))]
    public class RegExMacroEffect : MacroEffect
    {
        private readonly Dictionary<string, string> MacroValuePairs = new Dictionary<string, string>();
        private bool IgnoreCaseStore = true;
        public bool IgnoreCase
        {
            get
            {
                return IgnoreCaseStore;
            }
            set
            {
                IgnoreCaseStore = value;
            }
        }
        public string Pattern { get; set; }

        private bool OnlyNameMatchingStore = true;
        public bool OnlyNameMatching
        {
            get
            {
                return OnlyNameMatchingStore;
            }
            set
            {
                OnlyNameMatchingStore = value;
            }
        }

        protected override void Prepare(RunningWithFileArguments arguments)
        {
            // Clearing drops the values left from the previous file.
            MacroValuePairs.Clear();

            string target;

            if (OnlyNameMatching)
            {
                // The match runs on whatever PathUtils.GetName returns for the source, not on the
                // full path.
                target = PathUtils.GetName(arguments.Source);
            }
            else
            {
                target = Path.GetFullPath(arguments.Source);
            }

            var option = RegexOptions.None;

            if (IgnoreCase) option = RegexOptions.IgnoreCase;

            var match = Regex.Match(target, Pattern, option);

            // Group 0 is the whole match, so two or more groups means at least one capture group.
            // For pattern (\d+)_(.+) on 12_abc.txt, the keys become "1" = "12" and "2" =
            // "abc.txt".
            if (2 <= match.Groups.Count)
            {
                for (var i = 1; i < match.Groups.Count; i++)
                {
                    this.MacroValuePairs.Add(i.ToString(), match.Groups[i].Value);
                }
            }
            else
            {
                arguments.Cancel = true;
            }

        }

        public override IEffect Clone()
        {
            // The shallow copy shares the MacroValuePairs dictionary between the clone and the
            // original.
            return (IEffect)MemberwiseClone();
        }

        protected override string Calculate(string macro, string sourcePath)
        {
            string value;
            if (MacroValuePairs.TryGetValue(macro, out value))
            {
                return value;
            }
            // A name with no stored group throws, such as 3 when only two groups exist.
            throw new ApplicationException();
        }

        protected override IEnumerable<string> GetMacros()
        {
            return MacroValuePairs.Keys;
        }
    }
}
