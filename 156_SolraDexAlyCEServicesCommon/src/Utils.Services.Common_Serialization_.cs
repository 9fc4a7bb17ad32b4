/*
 * Converts objects to and from JSON with Newtonsoft.Json and to and from XML with
 * DataContractSerializer. The static constructor builds one shared settings object for JSON
 * output: compact text, camelCase property names, ISO dates that keep their DateTimeKind, and type
 * names written only where the runtime type differs from the declared one. Both writers return
 * null for a null object, and both readers treat a null body as an empty string.
 */
using System;
using System.Diagnostics;
using System.IO;
using System.Text;
using System.Xml;
using Newtonsoft.Json;
using Newtonsoft.Json.Serialization;
using System.Runtime.Serialization;

namespace SolraDex.AlyCE.Services.Common
{
    public static class Utils
    {
        private static readonly JsonSerializerSettings JsonSettings;

        static Utils()
        {
            JsonSettings = new JsonSerializerSettings
            {
                Formatting = Newtonsoft.Json.Formatting.None,
                ReferenceLoopHandling = ReferenceLoopHandling.Serialize,
                DateFormatHandling = DateFormatHandling.IsoDateFormat,
                DateParseHandling = DateParseHandling.DateTime,
                DateTimeZoneHandling = DateTimeZoneHandling.RoundtripKind,
                TypeNameHandling = TypeNameHandling.Auto
            };

            JsonSettings.ContractResolver = new CamelCasePropertyNamesContractResolver();
        }

        public static string ToJson(object obj)
        {
            if (obj == null) return null;
            return JsonConvert.SerializeObject(obj, JsonSettings);
        }

        public static T FromJson<T>(this string body)
        {
            return (T)FromJson(body, typeof(T));
        }

        public static object FromJson(this string body, Type dtoType)
        {
            if (dtoType == null) throw new ArgumentNullException("dtoType");

            body = body ?? String.Empty;

            // Reads with Newtonsoft defaults rather than JsonSettings; default name matching
            // ignores case, so camelCase output still binds to Pascal-case properties.
            return JsonConvert.DeserializeObject(body, dtoType);
        }

        public static string ToXml(object obj)
        {
            if (obj == null) return null;

            var objType = obj.GetType();
            var sb = new StringBuilder();

            // The using block disposes the writer, flushing the XML into sb before it is read.
            using (XmlWriter writer = new XmlTextWriter(new StringWriter(sb)))
            {
                DataContractSerializer serializer = new DataContractSerializer(objType);
                serializer.WriteObject(writer, obj);
            }

            return sb.ToString();
        }

        public static T FromXml<T>(this string body)
        {
            return (T)FromXml(body, typeof(T));
        }

        public static object FromXml(this string body, Type dtoType)
        {
            body = body ?? String.Empty;

            var encoding = Encoding.UTF8;
            var buffer = encoding.GetBytes(body);

            object result;
            try
            {
                using (Stream stream = new MemoryStream(buffer))
                {
                    // Setting XmlResolver to null stops the reader from resolving external
                    // resources, such as DTDs, that the body refers to.
                    using (XmlReader xreader = new XmlTextReader(stream) { XmlResolver = null })
                    {
                        var serializer = new DataContractSerializer(dtoType);
                        result = serializer.ReadObject(xreader);
                    }
                }
            }
            catch (Exception unex)
            {
                Trace.WriteLine("Utils.FromXml: XmlSerializer failed with err: '{0}'", unex.Message);
                // throw; rethrows the original exception with its stack trace intact after tracing
                // it.
                throw;
            }

            return result;
        }
    }
}
