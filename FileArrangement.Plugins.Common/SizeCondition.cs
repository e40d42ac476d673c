/*
 * Matches files by size against a limit given in units of 1000 bytes, either at or above the limit
 * or at or below it.
 */
using Velnelia.IO.FileManipulation;
using System.IO;

namespace FileArrangement.Plugins.Common
{
    [ControllerSpecification(typeof(SizeConditionController))]
    [Information("サイズ", "0KB - 10GBまでの値を使用できます", "sample_author", "1.00")]
    public class SizeCondition : ICondition
    {
        public int BaseValue { get; set; }
        public bool OrAbove { get; set; }

        public bool IsMatch(MatchArguments arguments)
        {
            // Multiplying by a long keeps large limits from overflowing int: 10,000,000 becomes
            // 10,000,000,000 bytes. Both comparisons include equality, so a file of exactly the
            // limit matches either way.
            var basicValue = BaseValue * 1000L;
            FileInfo info = new FileInfo(arguments.Source);

            if (OrAbove) return (basicValue <= info.Length);
            return (info.Length <= basicValue);
        }

        public ICondition Clone()
        {
            return (ICondition)this.MemberwiseClone();
        }
    }
}
