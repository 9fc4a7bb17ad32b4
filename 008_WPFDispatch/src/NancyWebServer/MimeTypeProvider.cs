using System;
using System.Collections.Generic;
using System.IO;

namespace WPF_Dispatch.NancyWebServer
{
    /// <summary>The content type of a file by its extension.</summary>
    internal sealed class MimeTypeProvider
    {
        public static readonly MimeTypeProvider Instance = new MimeTypeProvider();

        private readonly Dictionary<string, string> _types = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase)
        {
            { ".jpg", "image/jpeg" }, { ".jpeg", "image/jpeg" }, { ".png", "image/png" }, { ".gif", "image/gif" },
            { ".bmp", "image/bmp" }, { ".ico", "image/x-icon" }, { ".svg", "image/svg+xml" }, { ".pdf", "application/pdf" },
            { ".htm", "text/html" }, { ".html", "text/html" }, { ".txt", "text/plain" }, { ".xml", "application/xml" },
            { ".json", "application/json" }, { ".js", "application/javascript" }, { ".css", "text/css" },
            { ".mp4", "video/mp4" }, { ".mp3", "audio/mpeg" }, { ".wav", "audio/wav" }, { ".zip", "application/zip" }
        };

        public string Get(string fileName)
        {
            string type;
            return _types.TryGetValue(Path.GetExtension(fileName ?? "") ?? "", out type) ? type : "application/octet-stream";
        }
    }
}
