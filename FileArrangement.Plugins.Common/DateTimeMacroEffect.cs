/*
 * Supplies two date macros to MacroEffect: GetMacros names them, and Calculate turns one name into
 * text. It formats either the current local time or the source file's creation time with the
 * Format pattern, which DateTimeMacroEffectController edits.
 */
using System;
using System.IO;
using System.Collections.Generic;
using Velnelia.IO.FileManipulation;

namespace FileArrangement.Plugins.Common
{
    [ControllerSpecification(typeof(DateTimeMacroEffectController))]
    [Information("日時のマクロ", "現在日時: <now>, 作成日時: <creationtime>", "sample_author", "1.00")]
    public class DateTimeMacroEffect : MacroEffect
    {
        private const string CreationTimeMacro = "creationtime";
        private const string NowMacro = "now";
        private string FormatStore;
        public string Format
        {
            get
            {
                // A null store yields the default eight-digit year-month-day pattern, including
                // after Format is set to null.
                if (FormatStore == null)
                {
                    FormatStore = "yyyyMMdd";
                }
                return FormatStore;
            }
            set
            {
                FormatStore = value;
            }
        }

        public override IEffect Clone()
        {
            return (IEffect)MemberwiseClone();
        }

        protected override string Calculate(string macro, string sourcePath)
        {
            // Any name other than now falls through to the file's creation time in local time, not
            // only creationtime.
            if (macro == NowMacro)
            {
                return DateTime.Now.ToString(Format);
            }
            return File.GetCreationTime(sourcePath).ToString(Format);
        }

        protected override IEnumerable<string> GetMacros()
        {
            return new string[] { NowMacro, CreationTimeMacro };
        }
    }
}
