/*
 * Attaches a plugin's name, description, author and version strings to a class. They are kept in
 * readonly fields behind getters, so they never change after construction.
 */
using System;

namespace FileArrangement.Plugins {
	/// <summary>
	/// With Inherited = false, subclasses of a marked class do not carry its information. None of
	/// the strings are checked, so null passes through.
	/// </summary>
	[AttributeUsage( AttributeTargets.Class, Inherited = false )]
	public class InformationAttribute : Attribute {
		/// <summary>
		/// 初期化します。
		/// </summary>
		/// <param name="name">プラグインの名前を表す文字列を指定します。</param>
		/// <param name="description">プラグインの説明を表す文字列を指定します。</param>
		/// <param name="author">作者を表す文字列を指定します。</param>
		/// <param name="version">バージョンを表す文字列を指定します。</param>
		public InformationAttribute( string name, string description, string author, string version ) {
			this.NameStore = name;
			this.DescriptionStore = description;
			this.AuthorStore = author;
			this.VersionStore = version;
		}

		public string Name {
			get { return this.NameStore; }
		}
		public string Description {
			get { return this.DescriptionStore; }
		}
		public string Author {
			get { return this.AuthorStore; }
		}
		public string Version {
			get { return this.VersionStore; }
		}

		private readonly string AuthorStore;
		private readonly string DescriptionStore;
		private readonly string NameStore;
		private readonly string VersionStore;
	}
}
