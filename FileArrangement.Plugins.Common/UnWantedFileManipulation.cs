/*
 * Actions for a source judged unwanted; Cancel, as value 0, is the unset default.
 */
namespace FileArrangement.Plugins.Common
{
    public enum UnWantedFileManipulation
    {
        Cancel,
        DeleteSource,
    }
}
