/*
 * Converts objects to and from XML. Serialize writes through NoTypeAttributeXmlWriter, which drops
 * xsi:type attributes and every xmlns declaration, then returns the text without a leading
 * byte-order mark. Deserialize picks the concrete class from the XML's root element. It tries each
 * class assignable to T that was found in the loaded assemblies when the type was first used. The
 * first class whose serializer accepts the root wins, so derived responses come back typed behind
 * an abstract base.
 */
using System;
using System.IO;
using System.Linq;
using System.Text;
using System.Xml;
using System.Xml.Serialization;

namespace Solradex.Alyante.Stats.Fwk
{
    public class NoTypeAttributeXmlWriter : XmlTextWriter
    {
        public NoTypeAttributeXmlWriter(Stream w, Encoding encoding) : base(w, encoding) { }

        /// <summary>
        /// Shared by the three overrides: set when an attribute is dropped so that its value text
        /// and its end call are also suppressed, then cleared at the end of every attribute.
        /// </summary>
        bool skip = false;

        public override void WriteStartAttribute(string prefix, string localName, string ns)
        {
            // Skip xsi:type attributes and namespace declarations.
            if (ns == "http://www.w3.org/2001/XMLSchema-instance" && localName == "type" || prefix == "xmlns")
            {
                // Because && binds tighter than ||, any attribute with the xmlns prefix is dropped
                // whatever its namespace, and xsi:type only when both namespace and name match.
                skip = true;
                return;
            }

            base.WriteStartAttribute(prefix, localName, ns);
        }
        public override void WriteString(string text)
        {
            if (!skip)
            {
                base.WriteString(text);
            }
        }
        public override void WriteEndAttribute()
        {
            // If we skipped WriteStartAttribute, we must also skip WriteEndAttribute.
            if (!skip)
            {
                base.WriteEndAttribute();
            }

            skip = false;
        }
    }

    public static class Serializer<T>
    {
        public static string Serialize(T instance)
        {
            return Serialize(instance, Encoding.UTF8);
        }
        public static string Serialize(T instance, Encoding encoding)
        {
            var settings = new XmlWriterSettings
            {
                Indent = true,
                OmitXmlDeclaration = true,
                Encoding = encoding,
                NewLineOnAttributes = true,
            };

            using (var stream = new MemoryStream())
            {
                // The serializer writes into the outer XmlWriter, which forwards to this filtering
                // writer, so the removed attributes never reach the memory stream.
                var baseWriter = new NoTypeAttributeXmlWriter(stream, encoding);
                baseWriter.Formatting = Formatting.Indented;
                using (var xmlWriter = XmlWriter.Create(baseWriter, settings))
                {
                    // Uses the runtime type rather than T, so a derived object gets its own
                    // element names; a null instance throws here.
                    var serializer = new XmlSerializer(instance.GetType());
                    serializer.Serialize(xmlWriter, instance);
                }
                var bytes = stream.ToArray();
                var preamble = encoding.GetPreamble();
                // For UTF-8 the preamble is the 3 bytes EF BB BF; when the output starts with them
                // the offset is 3, so the returned string carries no BOM character.
                int offset = preamble.Length > 0 && bytes.Length >= preamble.Length && bytes.Take(preamble.Length).SequenceEqual(preamble) ? preamble.Length : 0;
                return encoding.GetString(bytes, offset, bytes.Length - offset);
            }
        }

        /// <summary>
        /// Built once per closed T from the assemblies loaded at that moment; abstract classes pass
        /// the IsClass test too, and T itself is included when it is a non-generic class.
        /// </summary>
        static Type[] types = AppDomain.CurrentDomain.GetAssemblies()
                            .SelectMany(s => s.GetTypes())
                            .Where(t => typeof(T).IsAssignableFrom(t) && t.IsClass && !t.IsGenericType)
                            .ToArray();

        public static T Deserialize(string xml)
        {
            //Xml is structured in tags differents based on 
            //obj serialized. This is an helper method to get
            //the right type, because my object is derivated by abstract class
            using (var read = XmlReader.Create(new StringReader(xml)))
            {
                // CanDeserialize compares the reader's root element with the element the
                // serializer expects for that class; the first match in assembly enumeration order
                // is used.
                foreach (var t in types)
                {
                    var ser = new XmlSerializer(t);
                    if (ser.CanDeserialize(read))
                    {
                        return (T)ser.Deserialize(read);
                    }
                }
            }
            // Reached when no candidate class accepts the root, giving null for reference types
            // instead of an exception.
            return default(T);
        }
    }
}
