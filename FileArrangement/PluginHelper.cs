/*
 * Discovers plugin types by reflection. It loads each DLL in the top level of a folder and keeps
 * the public, non-abstract classes that implement the named interface and have a parameterless
 * constructor. Each kept type becomes a TypeInformation, taking its metadata from
 * InformationAttribute when the type has one. A DLL that fails to load or to list its types is
 * reported on the console and skipped, so one bad file does not stop the scan.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Reflection;
using System.Xml.Serialization;
using Velnelia.IO;
using FileArrangement.Plugins;
using Yaowi.Common.Serialization;

namespace FileArrangement
{
	public class PluginHelper
	{
		public static TypeInformation[] GetTypeInformations(string directoryPath, string interfaceName)
		{
			// A missing folder throws instead of returning an empty array, so callers must create
			// the folder first.
			if (!Directory.Exists(directoryPath))
			{
				throw new DirectoryNotFoundException(directoryPath);
			}

			List<TypeInformation> ret = new List<TypeInformation>();
			string[] dllFiles = Directory.GetFiles(directoryPath, "*.dll");
			foreach (string dllFile in dllFiles)
			{
				try
				{
					Assembly assembly = Assembly.LoadFrom(dllFile);
					Type[] types = assembly.GetTypes();
					foreach (Type type in types)
					{
						if (IsTarget(type, interfaceName))
						{
							ret.Add(CreateTypeInformation(type, dllFile));
						}
					}
				}
				catch (Exception e)
				{
					// Types that were already added from this DLL before the exception are kept.
					Console.WriteLine(e.Message);
				}
			}
			return ret.ToArray();
		}

		private static bool IsTarget(Type type, string expectedInterfaceName)
		{
			// The parameterless-constructor check is what lets TypeInformation.Create use
			// Activator.CreateInstance without arguments.
			return type.IsClass
					&& type.IsPublic
					&& !type.IsAbstract
					&& (type.GetInterface(expectedInterfaceName) != null)
					&& HasDefaultConstructor(type);
		}

		private static bool HasDefaultConstructor(Type type)
		{
			ConstructorInfo constructor = type.GetConstructor(Type.EmptyTypes);
			return constructor != null;
		}

		private static TypeInformation CreateTypeInformation(Type type, string location)
		{
			// The false argument means an attribute declared only on a base class is not found.
			object[] attributes = type.GetCustomAttributes(typeof(InformationAttribute), false);
			if (attributes.Length > 0)
			{
				InformationAttribute attribute = (InformationAttribute)attributes[0];
				return new TypeInformation(type, attribute.Name, attribute.Description, attribute.Author, attribute.Version, location);
			}
			else
			{
				// Without the attribute, the full type name is used as the display name, and
				// description, author and version are left empty.
				return new TypeInformation(type, type.FullName, string.Empty, string.Empty, string.Empty, location);
			}
		}
	}
}
