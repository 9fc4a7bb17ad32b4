/*
 * Converts objects to and from XML text with XmlSerializer: Serialize writes the runtime type, in
 * ISO-8859-1 by default, and Deserialize tries each class assignable to T.
 */
using System;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Text;
using System.Xml;
using System.Xml.Serialization;

namespace SolraDex.Alyante.TSIDclient
{
    public static class Serializer<T>
    {
        /// <summary>
        /// Computed once per T: each non-generic class assignable to T in the assemblies loaded
        /// when the class is first used.
        /// </summary>
        static Type[] types = AppDomain.CurrentDomain.GetAssemblies().
                                            SelectMany(s => s.GetTypes()).
                                            Where(t => typeof(T).IsAssignableFrom(t) && t.IsClass && !t.IsGenericType).ToArray();

        public static string Serialize(T instance)
        {
            var encoding = Encoding.GetEncoding("ISO-8859-1");
            return Serialize(instance, encoding);
        }

        public static string Serialize(T instance, Encoding encoding)
        {
            var xws = new XmlWriterSettings
            {
                Indent = true,
                OmitXmlDeclaration = false, //false is the DEFAULT, here setting it BECAUSE of declaration Encoding
                Encoding = encoding
            };

            using (MemoryStream memoryStream = new MemoryStream())
            {
                using (XmlWriter xw = XmlWriter.Create(memoryStream, xws))
                {
                    // Uses the runtime type rather than T, so a derived object keeps its own
                    // members.
                    var xs = new XmlSerializer(instance.GetType());
                    xs.Serialize(xw, instance);
                }
                // The bytes are decoded with the same encoding that the XML declaration names.
                return encoding.GetString(memoryStream.ToArray());
            }
        }

        public static T Deserialize(string xml)
        {
            using (var sr = new StringReader(xml))
            using (var reader = XmlReader.Create(sr))
            {
                foreach (var type in types)
                {
                    var xs = new XmlSerializer(type);
                    // The first type whose serializer accepts the current element wins, and
                    // default(T) is returned if none does.
                    if (xs.CanDeserialize(reader))
                    {
                        return (T)xs.Deserialize(reader);
                    }
                }
            }

            return default(T);
        }
    }
}
