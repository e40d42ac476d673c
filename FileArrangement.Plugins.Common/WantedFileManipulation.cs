/*
 * Actions for a source judged wanted; None, as value 0, is the unset default.
 */
namespace FileArrangement.Plugins.Common
{
    public enum WantedFileManipulation
    {
        None,
        ReName,
    }
}
