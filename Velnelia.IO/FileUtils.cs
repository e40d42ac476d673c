/*
 * File system helpers that overwrite, move and delete files and directories even when read-only,
 * hidden or system attributes are set, by clearing those attributes first, plus registration of a
 * file extension's open command under HKEY_CLASSES_ROOT. Deletion recurses: a directory is emptied
 * file by file, then subdirectory by subdirectory, before the directory itself is removed.
 */
namespace Velnelia.IO {
	using System;
	using System.IO;
	using System.Text;
	using Microsoft.Win32;

	public static class FileUtils {
		public static bool FileOrDirectoryExists(string path) {
			return File.Exists(path) || Directory.Exists(path);
		}

		/// <summary>
		/// Returns negative when path1 was written earlier, zero when equal and positive when
		/// later; both paths must exist as a file or directory.
		/// </summary>
		public static int CompareLastWriteTime(string path1, string path2) {
			if(path1 == null) {
				throw new ArgumentNullException("path1");
			}
			if(path2 == null) {
				throw new ArgumentNullException("path2");
			}
			if(FileOrDirectoryExists(path1) == false) {
				throw new ArgumentException("path1が存在しません");
			}
			if(FileOrDirectoryExists(path2) == false) {
				throw new ArgumentException("path2が存在しません");
			}

			DateTime date1 = File.GetLastWriteTime(path1);
			DateTime date2 = File.GetLastWriteTime(path2);
			return DateTime.Compare(date1, date2);
		}

		public static void ForceMoveFile(string sourcePath, string destPath) {
			// File.Move does not replace an existing file, so an occupied destination is
			// overwritten by copying and the source is deleted afterwards.
			if(File.Exists(destPath) == true) {
				ForceCopyFile(sourcePath, destPath);
				ForceDeleteFile(sourcePath);
			}
			else {
				File.Move(sourcePath, destPath);
			}
		}

		public static void ForceCopyFile(string sourcePath, string destPath) {
			if(File.Exists(destPath) == true) {
				// Clearing these attributes first lets File.Copy overwrite a protected
				// destination.
				if((HasSystemAttribute(destPath) || (HasReadOnlyAttribute(destPath) == true)) || (HasHiddenAttribute(destPath) == true)) {
					ChangeAttributesToWritable(destPath);
				}
			}
			File.Copy(sourcePath, destPath, true);
		}

		/// <summary>
		/// ファイルの属性をコピーする。
		/// </summary>
		/// <param name="sourcePath">コピー元のファイルのパス</param>
		/// <param name="destPath">コピー先のファイルのパス</param>
		public static void CopyAttributes(string sourcePath, string destPath) {
			FileAttributes attr = File.GetAttributes(sourcePath);
			File.SetAttributes(destPath, attr);
		}

		public static bool HasReadOnlyAttribute(string path) {
			return ((File.GetAttributes(path) & FileAttributes.ReadOnly) == FileAttributes.ReadOnly);
		}

		public static bool HasHiddenAttribute(string path) {
			return ((File.GetAttributes(path) & FileAttributes.Hidden) == FileAttributes.Hidden);
		}

		public static bool HasSystemAttribute(string path) {
			return ((File.GetAttributes(path) & FileAttributes.System) == FileAttributes.System);
		}

		public static void ChangeAttributesToWritable(string path) {
			// Each flag is subtracted only when set, so subtraction clears exactly that bit:
			// ReadOnly, Hidden and Archive (1+2+32=35) become 32.
			int attr = Convert.ToInt32(File.GetAttributes(path));

			if(HasReadOnlyAttribute(path)) {
				attr -= Convert.ToInt32(FileAttributes.ReadOnly);
			}
			if(HasHiddenAttribute(path) == true) {
				attr -= Convert.ToInt32(FileAttributes.Hidden);
			}
			if(HasSystemAttribute(path) == true) {
				attr -= Convert.ToInt32(FileAttributes.System);
			}

			FileAttributes newAttr = (FileAttributes) attr;
			File.SetAttributes(path, newAttr);
		}

		public static void ForceDeleteFile(string path) {
			if(path == null) {
				throw new ArgumentNullException("path");
			}
			// A directory path is rejected and a missing file is silently ignored.
			if(Directory.Exists(path) == true) {
				throw new ArgumentException("pathはDirectoryです");
			}
			if(File.Exists(path) == false) {
				return;
			}

			ChangeAttributesToWritable(path);
			File.Delete(path);
		}

		public static void ForceDeleteDirectory(string path) {
			string[] files = Directory.GetFiles(path);
			foreach(string file in files) {
				ForceDeleteFile(file);
			}
			string[] directories = Directory.GetDirectories(path);
			foreach(string directory in directories) {
				ForceDeleteDirectory(directory);
			}
			// Files and subdirectories are already gone, so only the directory's own attributes
			// remain to clear.
			ChangeAttributesToWritable(path);
			Directory.Delete(path, true);
		}

		public static void ForceDeleteFileOrDirectory(string path) {
			// Anything that is not an existing directory goes to ForceDeleteFile, which ignores
			// missing paths.
			if(Directory.Exists(path) == true) {
				ForceDeleteDirectory(path);
			}
			else {
				ForceDeleteFile(path);
			}
		}

		/// <summary>
		/// 拡張子をレジストリ登録する
		/// </summary>
		/// <param name="extension">拡張子（".で始まる）</param>
		/// <param name="path">実行ファイルのパス</param>
		/// <param name="fileType">拡張子に紐づける名称（アプリケーション名）</param>
		/// <param name="description">説明</param>
		public static void RegisterExtension(string extension, string path, string fileType, string description) {
			// Builds the open command, for example "C:\Apps\tool.exe" "%1", where %1 stands for
			// the file being opened.
			StringBuilder builder = new StringBuilder();
			builder.Append(PathUtils.DoubleQuotString(path));
			builder.Append(" ");
			builder.Append(PathUtils.DoubleQuotString("%1"));

			// The extension key's default value names the file type key created next, which
			// carries the description and the command.
			RegistryKey key = Registry.ClassesRoot.CreateSubKey(extension);
			key.SetValue("", fileType);
			key.Close();

			RegistryKey key2 = Registry.ClassesRoot.CreateSubKey(fileType);
			key2.SetValue("", description);
			RegistryKey key3 = key2.CreateSubKey(@"shell\open\command");
			key3.SetValue("", builder.ToString());
			key3.Close();
			key2.Close();
		}

		/// <summary>
		/// レジストリから拡張子を削除する
		/// </summary>
		/// <param name="extension">拡張子（".で始まる)</param>
		/// <param name="fileType">拡張子に紐づける名称（アプリケーション名）</param>
		public static void UnRegisterExtension(string extension, string fileType) {
			// Both key trees are removed, including any subkeys.
			Registry.ClassesRoot.DeleteSubKeyTree(extension);
			Registry.ClassesRoot.DeleteSubKeyTree(fileType);
		}
	}
}
