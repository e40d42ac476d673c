/*
 * Decides what happens when a file would land on a name that already exists at its destination.
 * Only ConditionMatching does work: it builds the destination path and, if a file exists there,
 * judges the source unwanted or wanted, then applies the matching setting. An unwanted file can
 * cancel the operation or have its source deleted. A wanted file either keeps the name or gets a
 * free numbered name.
 */
using System;
using System.IO;
using Velnelia.IO;
using Velnelia.IO.FileManipulation;
using System.Security.Cryptography;

namespace FileArrangement.Plugins.Common
{
    [Information("同名ファイルの処理", "バイナリを比較し、リネームや処理元ファイルの削除、キャンセルなどができます", "sample_author", "1.00")]
    [ControllerSpecification(typeof(SameFileNameWorkEffectController))]
    public class SameFileNameWorkEffect : IEffect
    {
        public WantedFileManipulation WantedFileManipulation { get; set; }

        public UnWantedFileManipulation UnWantedFileManipulation { get; set; }

        public bool HasCheckedLastWriteTime { get; set; }

        public void RunningWithRule(RunningWithRuleArguments arguments)
        {
        }

        public void RanWithRule(RanWithRuleArguments arguments)
        {
        }

        public void RunningWithFile(RunningWithFileArguments arguments)
        {
        }

        public void ConditionMatching(ConditionMatchingArguments arguments)
        {
            var destination = PathUtils.Combine(arguments.DestinationDirectory, arguments.NewName);
            // No existing file at the destination means no conflict, so the arguments are left
            // untouched.
            if (File.Exists(destination) == false) return;

            if (this.HasCheckedLastWriteTime)
            {
                // With this option on, a comparison result of zero or less marks the source
                // unwanted and skips the hash comparison.
                if (FileUtils.CompareLastWriteTime(arguments.Source, destination) <= 0)
                {
                    this.RunWithUnWantedFile(arguments);
                    return;
                }
            }

            // Identical contents make the source unwanted; differing contents make it wanted.
            if (IsSameFile(arguments.Source, destination))
            {
                this.RunWithUnWantedFile(arguments);
            }
            else
            {
                this.RunWithWantedFile(arguments);
            }
        }

        public void RanWithFile(RanWithFileArguments arguments)
        {
        }

        public IEffect Clone()
        {
            return (IEffect)this.MemberwiseClone();
        }

        private bool IsSameFile(string source, string destination)
        {
            var sourceHash = this.CalculateHash(source);
            var destinationHash = this.CalculateHash(destination);
            return (sourceHash == destinationHash);
        }

        private string CalculateHash(string fileName)
        {
            FileStream fileStream = new FileStream(fileName, FileMode.Open, FileAccess.Read);
            string hashValue;
            try
            {
                MD5CryptoServiceProvider md5CSP = new MD5CryptoServiceProvider();
                byte[] hashData = md5CSP.ComputeHash(fileStream);
                // Hash bytes become lowercase hex with the dashes removed, so bytes AB 01 give
                // "ab01"; comparing these strings compares the digests.
                hashValue = BitConverter.ToString(hashData).ToLower().Replace("-", "");
            }
            finally
            {
                // Closing in finally releases the file even when reading or hashing throws.
                fileStream.Close();
            }
            return hashValue;
        }

        private void RunWithUnWantedFile(ConditionMatchingArguments arguments)
        {
            switch (this.UnWantedFileManipulation)
            {
                case UnWantedFileManipulation.Cancel:
                    arguments.Cancel = true;
                    break;
                case UnWantedFileManipulation.DeleteSource:
                    // In preview mode nothing is deleted, but the message is still written and the
                    // file is still cancelled.
                    if (arguments.PreviewMode == false)
                    {
                        FileUtils.ForceDeleteFile(arguments.Source);
                    }
                    arguments.Output.WriteLine($"不要ファイルの削除: \"{arguments.Source}\"");
                    arguments.Cancel = true;
                    break;
            }
        }

        private void RunWithWantedFile(ConditionMatchingArguments arguments)
        {
            switch (this.WantedFileManipulation)
            {
                case WantedFileManipulation.None:
                    break;
                case WantedFileManipulation.ReName:
                    // Only the incoming name changes; the existing destination file stays as it
                    // is.
                    arguments.NewName = this.CreateNewName(arguments.DestinationDirectory, arguments.NewName);
                    break;
            }
        }

        private string CreateNewName(string destinationDirectory, string baseName)
        {
            string extension;
            string nameWithoutExtension;

            // The last dot splits the name, so "a.tar.gz" becomes "a.tar" and ".gz"; a name
            // without a dot gets an empty extension.
            var indexOfSplitter = baseName.LastIndexOf(".");

            if (indexOfSplitter == -1)
            {
                extension = string.Empty;
                nameWithoutExtension = baseName;
            }
            else
            {
                extension = baseName.Substring(indexOfSplitter);
                nameWithoutExtension = baseName.Substring(0, indexOfSplitter);
            }

            for (int i = 0; i < int.MaxValue; i++)
            {
                // Numbers start at zero: "photo.jpg" tries "photo[0].jpg", then "photo[1].jpg",
                // and returns the first name not present in the destination directory.
                string nameToTry = (nameWithoutExtension + "[" + i + "]" + extension);
                string pathToTry = PathUtils.Combine(destinationDirectory, nameToTry);
                if (!File.Exists(pathToTry))
                {
                    return nameToTry;
                }
            }

            throw new ApplicationException();
        }
    }
}
