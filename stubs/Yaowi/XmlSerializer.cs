// Stand-in for the outside library Yaowi.Common.Serialization, which no package registry serves.
// It writes an object graph as XML (a .fars rule-set file): one element a public read/write
// property, an "Item" element an entry of a list, and a "Type" attribute wherever the value's
// type is not the declared one (interfaces such as ICondition, IEffect hold plug-in types).
using System;
using System.Collections;
using System.Collections.Generic;
using System.Globalization;
using System.Reflection;
using System.Runtime.Serialization;
using System.Text;
using System.Xml;

namespace Yaowi.Common.Serialization
{
    public class XmlSerializer
    {
        /// <summary>Properties that carry this attribute are not written.</summary>
        public Type SerializationIgnoredAttributeType { get; set; }

        /// <summary>When false, only types marked [Serializable] may be written.</summary>
        public bool IgnoreSerializableAttribute { get; set; }

        public void Serialize(object target, string fileName)
        {
            XmlWriterSettings settings = new XmlWriterSettings { Indent = true, Encoding = new UTF8Encoding(false) };
            using (XmlWriter writer = XmlWriter.Create(fileName, settings))
            {
                writer.WriteStartDocument();
                WriteValue(writer, "Object", target, typeof(object));
                writer.WriteEndDocument();
            }
        }

        private void WriteValue(XmlWriter writer, string name, object value, Type declaredType)
        {
            writer.WriteStartElement(name);
            if (value == null)
            {
                writer.WriteAttributeString("Null", "true");
                writer.WriteEndElement();
                return;
            }

            Type type = value.GetType();
            if (type != declaredType)
            {
                writer.WriteAttributeString("Type", type.FullName);
            }

            if (SerializationHelper.IsSimple(type))
            {
                writer.WriteString(Convert.ToString(value, CultureInfo.InvariantCulture));
            }
            else if (value is IList)
            {
                Type itemType = SerializationHelper.GetItemType(type);
                foreach (object item in (IList)value)
                {
                    WriteValue(writer, "Item", item, itemType);
                }
            }
            else
            {
                if (!IgnoreSerializableAttribute && !type.IsSerializable)
                {
                    throw new SerializationException(type.FullName + " is not marked as serializable.");
                }
                foreach (PropertyInfo property in SerializationHelper.GetProperties(type))
                {
                    if (SerializationIgnoredAttributeType == null || !property.IsDefined(SerializationIgnoredAttributeType, true))
                    {
                        WriteValue(writer, property.Name, property.GetValue(value, null), property.PropertyType);
                    }
                }
            }
            writer.WriteEndElement();
        }
    }

    internal static class SerializationHelper
    {
        public static bool IsSimple(Type type)
        {
            return type.IsPrimitive || type.IsEnum || type == typeof(string);
        }

        public static Type GetItemType(Type listType)
        {
            foreach (Type face in listType.GetInterfaces())
            {
                if (face.IsGenericType && face.GetGenericTypeDefinition() == typeof(ICollection<>))
                {
                    return face.GetGenericArguments()[0];
                }
            }
            return typeof(object);
        }

        public static IEnumerable<PropertyInfo> GetProperties(Type type)
        {
            foreach (PropertyInfo property in type.GetProperties(BindingFlags.Public | BindingFlags.Instance))
            {
                if (property.GetIndexParameters().Length == 0 && property.GetGetMethod() != null && property.GetSetMethod() != null)
                {
                    yield return property;
                }
            }
        }
    }
}
