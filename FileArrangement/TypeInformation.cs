/*
 * Read-only description of a pluggable type: the Type itself, display metadata, and where it came
 * from, either a DLL path or "Builtin". Create makes a new instance through the parameterless
 * constructor each time it is called. HostHelper uses this to build generals, and the collections
 * it exposes let callers do the same for conditions and effects.
 */
using System;

namespace FileArrangement
{
	public class TypeInformation
	{
		private readonly string AuthorStore;

		private readonly string DescriptionStore;

		private readonly string LocationStore;

		private readonly string NameStore;

		private readonly Type TypeStore;

		private readonly string VersionStore;

		public string Name
		{
			get
			{
				return NameStore;
			}
		}

		public string Description
		{
			get
			{
				return DescriptionStore;
			}
		}

		public string Author
		{
			get
			{
				return AuthorStore;
			}
		}

		public string Version
		{
			get
			{
				return VersionStore;
			}
		}

		public string Location
		{
			get
			{
				return LocationStore;
			}
		}

		public Type Type
		{
			get
			{
				return TypeStore;
			}
		}

		public TypeInformation(Type type, string name, string description, string author, string version, string location)
		{
			AuthorStore = author;
			DescriptionStore = description;
			LocationStore = location;
			NameStore = name;
			TypeStore = type;
			VersionStore = version;
		}

		public object Create()
		{
			// Throws if Type has no public parameterless constructor. PluginHelper only admits
			// types that have one.
			return Activator.CreateInstance(Type);
		}

		public override string ToString()
		{
			return Name;
		}
	}
}
