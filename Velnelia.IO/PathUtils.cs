/*
 * Windows path string helpers that treat a bare drive such as C: or C:\ specially, since a drive
 * has no file name or parent. GetUnExistsDirectories combines them to list the missing directories
 * along a full path, outermost first, in the order they would need creating.
 */
namespace Velnelia.IO {
	using System;
	using System.Collections.Generic;
	using System.IO;
	using System.Text;
	using System.Text.RegularExpressions;

	public static class PathUtils {
		public const string DoubleQuotation = "\"";
		public const string SingleQuotation = "'";

		public static string GetName(string path) {
			// For a drive the name is the drive itself, so C:\ gives C:.
			if(IsDrive(path) == true) {
				return ExcludeTrailingPathDelimiter(path);
			}

			return Path.GetFileName(path);
		}

		public static string IncludeTrailingPathDelimiter(string path) {
			if(path.EndsWith(Path.DirectorySeparatorChar.ToString()) == false) {
				path += Path.DirectorySeparatorChar;
			}
			return path;
		}

		public static string ExcludeTrailingPathDelimiter(string path) {
			if(path.EndsWith(Path.DirectorySeparatorChar.ToString()) == true) {
				path = path.Remove(path.Length - 1, 1);
			}
			return path;
		}

		/// <summary>
		/// 文字列の前後を"でダブルクォートする
		/// </summary>
		/// <param name="input">文字列</param>
		/// <returns></returns>
		public static string DoubleQuotString(string input) {
			StringBuilder builder = new StringBuilder();
			builder.Append(DoubleQuotation);
			builder.Append(input);
			builder.Append(DoubleQuotation);

			return builder.ToString();
		}

		public static string Combine(string path1, string path2) {
			// Path.Combine would turn C: plus a into the drive-relative C:a, so the separator is
			// added first to get C:\a.
			if(IsDrive(path1) == true) {
				path1 = IncludeTrailingPathDelimiter(path1);
			}
			return Path.Combine(path1, path2);
		}

		public static bool IsDrive(string path) {
			// Matches one letter, a colon and an optional backslash, in either case.
			Regex regex = new Regex(@"^[a-z]:(\\)?$", RegexOptions.IgnoreCase);
			return regex.IsMatch(path);
		}

		public static string GetDrive(string fullPath) {
			if(fullPath.Length < 2) {
				throw new ArgumentException("fullPath.Length < 2");
			}

			// The first two characters must form a drive, so C:\x gives C:.
			string drive = fullPath.Substring(0, 2);
			if(IsDrive(drive)) {
				return drive;
			}
			throw new ArgumentException("fullPath started without drive path pattern.");
		}

		public static string GetParent(string fullPath) {
			if(IsDrive(fullPath) == true) {
				return string.Empty;
			}

			// C:\a\b\ trims to C:\a\b and returns C:\a, and C:\a returns C:. A path with no
			// separator, or one only at the start, throws.
			fullPath = PathUtils.ExcludeTrailingPathDelimiter(fullPath);
			int lastDelimiterPosition = fullPath.LastIndexOf(Path.DirectorySeparatorChar.ToString());
			if(lastDelimiterPosition <= 0) {
				throw new ArgumentException();
			}
			return fullPath.Substring(0, lastDelimiterPosition);
		}

		public static IList<string> GetUnExistsDirectories(string directoryFullPath) {
			string drive = GetDrive(directoryFullPath);
			if(Directory.Exists(drive) == false) {
				throw new DriveNotFoundException(String.Format("{0} was not found.", drive));
			}

			directoryFullPath = ExcludeTrailingPathDelimiter(directoryFullPath);
			IList<string> result = GetUnExistsAncestry(directoryFullPath);

			// The path itself is appended last, after its missing ancestors.
			if(Directory.Exists(directoryFullPath) == false && IsDrive(directoryFullPath) == false) {
				result.Add(directoryFullPath);
			}

			return result;
		}

		private static IList<string> GetUnExistsAncestry(string directory) {
			List<string> result = new List<string>();
			PushUnExistsAncestry(directory, result);
			return result;
		}

		/// <summary>
		/// Walks upward until a drive or an existing parent, inserting each missing parent at the
		/// front, so C:\x\y with only C:\ present yields C:\x.
		/// </summary>
		private static void PushUnExistsAncestry(string directory, IList<string> result) {
			if(IsDrive(directory) == true) {
				return;
			}

			string parent = GetParent(directory);
			if(Directory.Exists(parent) == false) {
				result.Insert(0, parent);
				PushUnExistsAncestry(parent, result);
			}
		}
	}
}
