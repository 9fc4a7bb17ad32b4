// Stand-in for Nancy.Gzip, written from its callers in this tree: an after-request hook that
// gzips a 200 response of a listed MIME type when the client accepts gzip and the body reaches
// MinimumBytes.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.IO.Compression;
using System.Linq;
using Nancy.Bootstrapper;

namespace Nancy.Gzip
{
    public interface ILog
    {
        void Info(string message, Exception ex = null);
        void Debug(string message, Exception ex = null);
        void Warn(string message, Exception ex = null);
        void Error(string message, Exception ex = null);
    }

    public class GzipCompressionSettings
    {
        public GzipCompressionSettings()
        {
            MinimumBytes = 4096;
            MimeTypes = new List<string> { "text/plain", "text/html", "text/xml", "text/css", "application/json", "application/x-javascript", "application/javascript", "application/atom+xml", "application/xaml+xml" };
        }

        public int MinimumBytes { get; set; }
        public IList<string> MimeTypes { get; set; }
        public ILog Logger { get; set; }
    }

    public static class GzipCompression
    {
        public static void EnableGzipCompression(IPipelines pipelines, GzipCompressionSettings settings)
        {
            if (settings == null) throw new ArgumentNullException("settings");
            pipelines.AfterRequest += context => Compress(context, settings);
        }

        private static void Compress(NancyContext context, GzipCompressionSettings settings)
        {
            var response = context.Response;
            if (response == null || response.StatusCode != HttpStatusCode.OK) return;
            if (!context.Request.Headers["Accept-Encoding"].Any(v => v.IndexOf("gzip", StringComparison.OrdinalIgnoreCase) >= 0)) return;
            if (response.Headers.ContainsKey("Content-Encoding")) return;
            var mimeType = (response.ContentType ?? string.Empty).Split(';')[0].Trim();
            if (!settings.MimeTypes.Any(m => string.Equals(m, mimeType, StringComparison.OrdinalIgnoreCase))) return;

            byte[] body;
            using (var buffer = new MemoryStream())
            {
                response.Contents(buffer);
                body = buffer.ToArray();
            }
            if (body.Length < settings.MinimumBytes)
            {
                response.Contents = s => s.Write(body, 0, body.Length);
                return;
            }
            byte[] compressed;
            using (var buffer = new MemoryStream())
            {
                using (var gzip = new GZipStream(buffer, CompressionMode.Compress, true))
                    gzip.Write(body, 0, body.Length);
                compressed = buffer.ToArray();
            }
            response.Headers["Content-Encoding"] = "gzip";
            response.Headers["Content-Length"] = compressed.Length.ToString(CultureInfo.InvariantCulture);
            response.Contents = s => s.Write(compressed, 0, compressed.Length);
            if (settings.Logger != null)
                settings.Logger.Debug(string.Format("Gzip: {0} {1} bytes -> {2}", context.Request.Path, body.Length, compressed.Length));
        }
    }
}
