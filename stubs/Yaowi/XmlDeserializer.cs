// Stand-in for the outside library Yaowi.Common.Serialization, which no package registry serves.
// It reads back what XmlSerializer wrote; a "Type" attribute is looked up in the registered
// assemblies (the plug-ins), then in those already loaded.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Globalization;
using System.Reflection;
using System.Xml.Linq;

namespace Yaowi.Common.Serialization
{
    public class XmlDeserializer
    {
        private readonly List<Assembly> Assemblies = new List<Assembly>();

        public void RegisterAssembly(Assembly assembly)
        {
            Assemblies.Add(assembly);
        }

        public object Deserialize(string fileName)
        {
            XDocument document = XDocument.Load(fileName, LoadOptions.PreserveWhitespace);
            return ReadValue(document.Root, typeof(object));
        }

        private object ReadValue(XElement element, Type declaredType)
        {
            if ((string)element.Attribute("Null") == "true")
            {
                return null;
            }

            string typeName = (string)element.Attribute("Type");
            Type type = typeName == null ? declaredType : FindType(typeName);

            if (SerializationHelper.IsSimple(type))
            {
                if (type.IsEnum)
                {
                    return Enum.Parse(type, element.Value);
                }
                return Convert.ChangeType(element.Value, type, CultureInfo.InvariantCulture);
            }

            object value = Activator.CreateInstance(type);
            IList list = value as IList;
            if (list != null)
            {
                Type itemType = SerializationHelper.GetItemType(type);
                foreach (XElement item in element.Elements("Item"))
                {
                    list.Add(ReadValue(item, itemType));
                }
                return value;
            }

            foreach (PropertyInfo property in SerializationHelper.GetProperties(type))
            {
                XElement child = element.Element(property.Name);
                if (child != null)
                {
                    property.SetValue(value, ReadValue(child, property.PropertyType), null);
                }
            }
            return value;
        }

        private Type FindType(string typeName)
        {
            foreach (Assembly assembly in Assemblies)
            {
                Type type = assembly.GetType(typeName);
                if (type != null)
                {
                    return type;
                }
            }
            Type found = Type.GetType(typeName);
            if (found != null)
            {
                return found;
            }
            foreach (Assembly assembly in AppDomain.CurrentDomain.GetAssemblies())
            {
                found = assembly.GetType(typeName);
                if (found != null)
                {
                    return found;
                }
            }
            throw new TypeLoadException(typeName + " was not found.");
        }
    }
}
