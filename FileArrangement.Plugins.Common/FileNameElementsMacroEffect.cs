/*
 * Provides name and ext macros that split the source path's file name into its base name and
 * extension; the effect keeps no state, so Clone simply builds a fresh instance.
 */
using System.IO;
using System.Collections.Generic;
using Velnelia.IO.FileManipulation;

namespace FileArrangement.Plugins.Common
{
    [Information("ファイルネーム要素マクロ", "ファイル名: <name>, 拡張子: <ext>", "sample_author", "1.00")]
    public class FileNameElementsMacroEffect : MacroEffect
    {
        private const string ExtensionMacro = "ext";
        private const string NameMacro = "name";
        private readonly string[] Macros = new string[] { NameMacro, ExtensionMacro };

        public override IEffect Clone()
        {
            return new FileNameElementsMacroEffect();
        }

        protected override string Calculate(string macro, string sourcePath)
        {
            // For "dir/a.txt", ext gives ".txt" with its dot, and any other macro gives "a".
            if(macro == ExtensionMacro) return Path.GetExtension(sourcePath);
            return Path.GetFileNameWithoutExtension(sourcePath);
        }

        protected override IEnumerable<string> GetMacros()
        {
            return Macros;
        }
    }
}
