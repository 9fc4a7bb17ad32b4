// Stand-in for small Nancy 1.x helpers used in this tree: MediaRange (Nancy.Responses.Negotiation),
// Stream.AsString (Nancy.Extensions) and model binding (Nancy.ModelBinding).
using System;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Text;
using Newtonsoft.Json;

namespace Nancy.Responses.Negotiation
{
    /// <summary>A media range such as "application/json", "text/*" or "*/*".</summary>
    public class MediaRange
    {
        public MediaRange(string contentType)
        {
            if (contentType == null) throw new ArgumentNullException("contentType");
            var range = contentType.Split(';')[0].Trim();
            var slash = range.IndexOf('/');
            Type = slash < 0 ? range : range.Substring(0, slash);
            Subtype = slash < 0 ? "*" : range.Substring(slash + 1);
        }

        public string Type { get; private set; }
        public string Subtype { get; private set; }

        public bool IsWildcard
        {
            get { return Type == "*" && Subtype == "*"; }
        }

        /// <summary>True when either range includes the other ("*" matches anything).</summary>
        public bool Matches(MediaRange other)
        {
            return (Type == "*" || other.Type == "*" || string.Equals(Type, other.Type, StringComparison.OrdinalIgnoreCase))
                   && (Subtype == "*" || other.Subtype == "*" || string.Equals(Subtype, other.Subtype, StringComparison.OrdinalIgnoreCase));
        }

        public static implicit operator MediaRange(string contentType)
        {
            return new MediaRange(contentType);
        }

        public override string ToString()
        {
            return Type + "/" + Subtype;
        }
    }
}

namespace Nancy.Extensions
{
    public static class StreamExtensions
    {
        /// <summary>Reads the whole stream as text from its start.</summary>
        public static string AsString(this Stream stream, Encoding encoding = null)
        {
            if (stream.CanSeek) stream.Seek(0, SeekOrigin.Begin);
            using (var reader = new StreamReader(stream, encoding ?? Encoding.UTF8, true, 4096, true))
                return reader.ReadToEnd();
        }
    }
}

namespace Nancy.ModelBinding
{
    using Nancy.Extensions;

    public static class ModuleExtensions
    {
        /// <summary>
        /// Builds a T from a JSON body, else from the form, query and route values matching its
        /// writable properties by name.
        /// </summary>
        public static T Bind<T>(this INancyModule module)
        {
            var request = module.Context.Request;
            var contentType = request.Headers.ContentType ?? string.Empty;
            if (contentType.IndexOf("json", StringComparison.OrdinalIgnoreCase) >= 0)
                return JsonConvert.DeserializeObject<T>(request.Body.AsString());
            var model = Activator.CreateInstance<T>();
            var sources = new[] { (DynamicDictionary)module.Context.Parameters, (DynamicDictionary)request.Query, (DynamicDictionary)request.Form };
            foreach (var property in typeof(T).GetProperties(BindingFlags.Public | BindingFlags.Instance).Where(p => p.CanWrite))
            {
                var source = sources.LastOrDefault(s => s.ContainsKey(property.Name));
                if (source == null) continue;
                DynamicDictionaryValue value = source[property.Name];
                var method = typeof(DynamicDictionaryValue).GetMethod("TryParse").MakeGenericMethod(property.PropertyType);
                property.SetValue(model, method.Invoke(value, new[] { property.PropertyType.IsValueType ? Activator.CreateInstance(property.PropertyType) : null }));
            }
            return model;
        }
    }
}

// Namespaces that files of this tree import without using a type of them.
namespace Nancy.Json
{
}

namespace Nancy.Session
{
}
