// Stand-in for the Nancy 1.x serializer contracts and response helpers that the web services
// framework (157) builds on: ISerializer with the default JSON and XML serializers, the XML
// settings, the unclosable stream wrapper, file responses (MIME types, buffer size, ETag/
// Last-Modified checks) and the error-trace switch. Written from the callers in this tree.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Text;

namespace Nancy
{
    /// <summary>Writes a model to a stream in one content type.</summary>
    public interface ISerializer
    {
        IEnumerable<string> Extensions { get; }

        bool CanSerialize(string contentType);

        void Serialize<TModel>(string contentType, TModel model, Stream outputStream);
    }

    public static class StaticConfiguration
    {
        /// <summary>When true, error details are not written into response bodies.</summary>
        public static bool DisableErrorTraces { get; set; } = true;
    }

    public static class MimeTypes
    {
        private static readonly IDictionary<string, string> Types = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase)
        {
            { ".json", "application/json" }, { ".js", "application/javascript" }, { ".css", "text/css" },
            { ".html", "text/html" }, { ".htm", "text/html" }, { ".txt", "text/plain" }, { ".xml", "application/xml" },
            { ".png", "image/png" }, { ".jpg", "image/jpeg" }, { ".jpeg", "image/jpeg" }, { ".gif", "image/gif" },
            { ".svg", "image/svg+xml" }, { ".pdf", "application/pdf" }, { ".zip", "application/zip" },
            { ".csv", "text/csv" }, { ".xlsx", "application/vnd.openxmlformats-officedocument.spreadsheetml.sheet" },
            { ".docx", "application/vnd.openxmlformats-officedocument.wordprocessingml.document" }
        };

        /// <summary>The MIME type of a file name by its extension; application/octet-stream when unknown.</summary>
        public static string GetMimeType(string fileName)
        {
            string type;
            return Types.TryGetValue(Path.GetExtension(fileName) ?? string.Empty, out type) ? type : "application/octet-stream";
        }
    }
}

namespace Nancy.IO
{
    /// <summary>A stream over another one that leaves the inner stream open when it is closed.</summary>
    public class UnclosableStreamWrapper : Stream
    {
        private readonly Stream _inner;

        public UnclosableStreamWrapper(Stream inner)
        {
            if (inner == null) throw new ArgumentNullException("inner");
            _inner = inner;
        }

        public override bool CanRead { get { return _inner.CanRead; } }
        public override bool CanSeek { get { return _inner.CanSeek; } }
        public override bool CanWrite { get { return _inner.CanWrite; } }
        public override long Length { get { return _inner.Length; } }

        public override long Position
        {
            get { return _inner.Position; }
            set { _inner.Position = value; }
        }

        public override void Flush() { _inner.Flush(); }
        public override int Read(byte[] buffer, int offset, int count) { return _inner.Read(buffer, offset, count); }
        public override long Seek(long offset, SeekOrigin origin) { return _inner.Seek(offset, origin); }
        public override void SetLength(long value) { _inner.SetLength(value); }
        public override void Write(byte[] buffer, int offset, int count) { _inner.Write(buffer, offset, count); }

        protected override void Dispose(bool disposing)
        {
            // The inner stream belongs to the caller: only pending data is pushed to it.
            if (disposing) _inner.Flush();
            base.Dispose(disposing);
        }
    }
}

namespace Nancy.Xml
{
    public static class XmlSettings
    {
        /// <summary>Whether the XML declaration names the encoding.</summary>
        public static bool EncodingEnabled { get; set; }

        public static Encoding DefaultEncoding { get; set; } = Encoding.UTF8;
    }
}

namespace Nancy.Responses
{
    public class DefaultJsonSerializer : ISerializer
    {
        public IEnumerable<string> Extensions
        {
            get { yield return "json"; }
        }

        /// <summary>application/json, text/json and the "+json" types.</summary>
        public bool CanSerialize(string contentType)
        {
            var type = (contentType ?? string.Empty).Split(';')[0].Trim();
            return type.Equals("application/json", StringComparison.OrdinalIgnoreCase)
                   || type.Equals("text/json", StringComparison.OrdinalIgnoreCase)
                   || type.EndsWith("+json", StringComparison.OrdinalIgnoreCase);
        }

        public void Serialize<TModel>(string contentType, TModel model, Stream outputStream)
        {
            var bytes = Encoding.UTF8.GetBytes(Newtonsoft.Json.JsonConvert.SerializeObject(model));
            outputStream.Write(bytes, 0, bytes.Length);
        }
    }

    public class DefaultXmlSerializer : ISerializer
    {
        public IEnumerable<string> Extensions
        {
            get { yield return "xml"; }
        }

        /// <summary>application/xml, text/xml and the "+xml" types.</summary>
        public bool CanSerialize(string contentType)
        {
            var type = (contentType ?? string.Empty).Split(';')[0].Trim();
            return type.Equals("application/xml", StringComparison.OrdinalIgnoreCase)
                   || type.Equals("text/xml", StringComparison.OrdinalIgnoreCase)
                   || type.EndsWith("+xml", StringComparison.OrdinalIgnoreCase);
        }

        public void Serialize<TModel>(string contentType, TModel model, Stream outputStream)
        {
            new System.Xml.Serialization.XmlSerializer(typeof(TModel)).Serialize(outputStream, model);
        }
    }

    public static class GenericFileResponse
    {
        /// <summary>The buffer size used to copy a file into a response.</summary>
        public static int BufferSize = 4 * 1024 * 1024;
    }
}

namespace Nancy.Helpers
{
    public static class CacheHelpers
    {
        /// <summary>
        /// True when the client's copy is current: its If-None-Match holds the ETag or, without
        /// If-None-Match, its If-Modified-Since is not older than the last change (to the second).
        /// </summary>
        public static bool ReturnNotModified(string etag, DateTime? lastModified, NancyContext context)
        {
            if (context == null || context.Request == null) return false;
            var headers = context.Request.Headers;
            var noneMatch = headers["If-None-Match"].SelectMany(v => v.Split(',')).Select(v => v.Trim()).ToList();
            if (noneMatch.Count > 0)
                return etag != null && noneMatch.Any(v => v == "*" || string.Equals(v, etag, StringComparison.Ordinal));
            var modifiedSince = headers["If-Modified-Since"].FirstOrDefault();
            DateTime since;
            if (lastModified.HasValue && modifiedSince != null
                && DateTime.TryParse(modifiedSince, CultureInfo.InvariantCulture, DateTimeStyles.AdjustToUniversal | DateTimeStyles.AssumeUniversal, out since))
            {
                var last = lastModified.Value.ToUniversalTime();
                last = new DateTime(last.Ticks - last.Ticks % TimeSpan.TicksPerSecond, DateTimeKind.Utc);
                return last <= since;
            }
            return false;
        }
    }
}

namespace Nancy.Conventions
{
    public static class BuiltInCultureConventions
    {
        /// <summary>
        /// The culture of the request's Accept-Language header: the first of its languages (by
        /// quality) that names a known culture, or null.
        /// </summary>
        public static CultureInfo HeaderCulture(NancyContext context)
        {
            if (context == null || context.Request == null) return null;
            var languages = context.Request.Headers["Accept-Language"]
                .SelectMany(v => v.Split(','))
                .Select((v, index) =>
                {
                    var parts = v.Split(';');
                    decimal quality = 1m;
                    foreach (var parameter in parts.Skip(1))
                    {
                        var p = parameter.Trim();
                        if (p.StartsWith("q=", StringComparison.OrdinalIgnoreCase))
                            decimal.TryParse(p.Substring(2), NumberStyles.Number, CultureInfo.InvariantCulture, out quality);
                    }
                    return new { Name = parts[0].Trim(), Quality = quality, Index = index };
                })
                .Where(l => l.Name.Length > 0 && l.Name != "*")
                .OrderByDescending(l => l.Quality).ThenBy(l => l.Index);
            foreach (var language in languages)
            {
                try
                {
                    return CultureInfo.GetCultureInfo(language.Name);
                }
                catch (CultureNotFoundException)
                {
                }
            }
            return null;
        }
    }
}
