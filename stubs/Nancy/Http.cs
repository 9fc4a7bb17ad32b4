// Stand-in for Nancy 1.x request/response types (HttpStatusCode, Request, Url, RequestHeaders,
// RequestStream, Response, NancyContext), written from the callers in this tree.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Text;

namespace Nancy
{
    public enum HttpStatusCode
    {
        Continue = 100,
        SwitchingProtocols = 101,
        OK = 200,
        Created = 201,
        Accepted = 202,
        NonAuthoritativeInformation = 203,
        NoContent = 204,
        ResetContent = 205,
        PartialContent = 206,
        MultipleChoices = 300,
        MovedPermanently = 301,
        Found = 302,
        SeeOther = 303,
        NotModified = 304,
        UseProxy = 305,
        TemporaryRedirect = 307,
        BadRequest = 400,
        Unauthorized = 401,
        PaymentRequired = 402,
        Forbidden = 403,
        NotFound = 404,
        MethodNotAllowed = 405,
        NotAcceptable = 406,
        ProxyAuthenticationRequired = 407,
        RequestTimeout = 408,
        Conflict = 409,
        Gone = 410,
        LengthRequired = 411,
        PreconditionFailed = 412,
        RequestEntityTooLarge = 413,
        RequestUriTooLong = 414,
        UnsupportedMediaType = 415,
        RequestedRangeNotSatisfiable = 416,
        ExpectationFailed = 417,
        UnprocessableEntity = 422,
        InternalServerError = 500,
        NotImplemented = 501,
        BadGateway = 502,
        ServiceUnavailable = 503,
        GatewayTimeout = 504,
        HttpVersionNotSupported = 505
    }

    /// <summary>Marker for helper types that hide the object members from IntelliSense.</summary>
    public interface IHideObjectMembers
    {
    }

    public interface IRootPathProvider : IHideObjectMembers
    {
        string GetRootPath();
    }

    public class Url
    {
        public Url()
        {
            Scheme = "http";
            BasePath = string.Empty;
            Path = string.Empty;
            Query = string.Empty;
        }

        public string Scheme { get; set; }
        public string HostName { get; set; }
        public int? Port { get; set; }
        public string BasePath { get; set; }
        public string Path { get; set; }
        /// <summary>The query string with its leading '?', or empty.</summary>
        public string Query { get; set; }

        public static implicit operator Url(Uri uri)
        {
            return new Url
            {
                Scheme = uri.Scheme,
                HostName = uri.Host,
                Port = uri.Port,
                Path = uri.AbsolutePath,
                Query = uri.Query
            };
        }

        public static implicit operator Uri(Url url)
        {
            return new Uri(url.ToString(), UriKind.Absolute);
        }

        public override string ToString()
        {
            var port = Port.HasValue && !((Scheme == "http" && Port == 80) || (Scheme == "https" && Port == 443))
                ? ":" + Port.Value.ToString(CultureInfo.InvariantCulture) : string.Empty;
            return string.Format("{0}://{1}{2}{3}{4}{5}", Scheme, HostName, port, BasePath, Path, Query);
        }
    }

    public class RequestHeaders : IEnumerable<KeyValuePair<string, IEnumerable<string>>>
    {
        private readonly IDictionary<string, IEnumerable<string>> _headers;

        public RequestHeaders(IDictionary<string, IEnumerable<string>> headers)
        {
            _headers = new Dictionary<string, IEnumerable<string>>(headers ?? new Dictionary<string, IEnumerable<string>>(), StringComparer.OrdinalIgnoreCase);
        }

        /// <summary>Values of the header, empty when it is absent.</summary>
        public IEnumerable<string> this[string name]
        {
            get
            {
                IEnumerable<string> values;
                return _headers.TryGetValue(name, out values) ? values : Enumerable.Empty<string>();
            }
        }

        public IEnumerable<string> Keys
        {
            get { return _headers.Keys; }
        }

        private string Single(string name)
        {
            var values = this[name].ToList();
            return values.Count == 0 ? null : string.Join(",", values);
        }

        public string Authorization
        {
            get { return Single("Authorization") ?? string.Empty; }
        }

        public string ContentType
        {
            get { return Single("Content-Type"); }
        }

        /// <summary>The media ranges of the Accept header with their quality, best first.</summary>
        public IEnumerable<Tuple<string, decimal>> Accept
        {
            get
            {
                var ranges = this["Accept"]
                    .SelectMany(v => v.Split(','))
                    .Select(v => v.Trim())
                    .Where(v => v.Length > 0)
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
                        return new { Range = parts[0].Trim(), Quality = quality, Index = index };
                    })
                    .OrderByDescending(r => r.Quality).ThenBy(r => r.Index)
                    .Select(r => Tuple.Create(r.Range, r.Quality))
                    .ToList();
                return ranges;
            }
        }

        public IEnumerator<KeyValuePair<string, IEnumerable<string>>> GetEnumerator()
        {
            return _headers.GetEnumerator();
        }

        IEnumerator IEnumerable.GetEnumerator()
        {
            return GetEnumerator();
        }
    }

    /// <summary>The request body, buffered in memory so that it can be read more than once.</summary>
    public class RequestStream : MemoryStream
    {
        public RequestStream(byte[] content) : base(content ?? new byte[0], false)
        {
        }

        public bool IsInMemory
        {
            get { return true; }
        }

        /// <summary>The rest of the stream (from its start when it can seek), buffered.</summary>
        public static RequestStream FromStream(Stream stream, long expectedLength, bool disableStreamSwitching)
        {
            if (stream.CanSeek) stream.Position = 0;
            using (var buffer = new MemoryStream())
            {
                stream.CopyTo(buffer);
                return new RequestStream(buffer.ToArray());
            }
        }
    }

    public class Request
    {
        public Request(string method, Url url, RequestStream body = null, IDictionary<string, IEnumerable<string>> headers = null, string ip = null)
        {
            if (method == null) throw new ArgumentNullException("method");
            if (url == null) throw new ArgumentNullException("url");
            Method = method.ToUpperInvariant();
            Url = url;
            Body = body ?? new RequestStream(null);
            Headers = new RequestHeaders(headers);
            UserHostAddress = ip;
            Query = ParseUrlEncoded(url.Query);
            Form = ParseForm();
        }

        public string Method { get; private set; }
        public Url Url { get; private set; }
        public string Path { get { return Url.Path; } }
        public RequestHeaders Headers { get; private set; }
        public RequestStream Body { get; private set; }
        public string UserHostAddress { get; private set; }
        public dynamic Query { get; set; }
        public dynamic Form { get; set; }

        internal static DynamicDictionary ParseUrlEncoded(string text)
        {
            var result = new DynamicDictionary();
            if (string.IsNullOrEmpty(text)) return result;
            foreach (var pair in text.TrimStart('?').Split('&'))
            {
                if (pair.Length == 0) continue;
                var index = pair.IndexOf('=');
                var name = Decode(index < 0 ? pair : pair.Substring(0, index));
                var value = index < 0 ? string.Empty : Decode(pair.Substring(index + 1));
                // A repeated name keeps all values, separated by ','.
                result[name] = result.ContainsKey(name) ? (object)(result[name] + "," + value) : value;
            }
            return result;
        }

        private static string Decode(string value)
        {
            return Uri.UnescapeDataString(value.Replace('+', ' '));
        }

        /// <summary>Form fields of an url-encoded or multipart body.</summary>
        private DynamicDictionary ParseForm()
        {
            var contentType = Headers.ContentType ?? string.Empty;
            var result = new DynamicDictionary();
            if (contentType.StartsWith("application/x-www-form-urlencoded", StringComparison.OrdinalIgnoreCase))
            {
                result = ParseUrlEncoded(Encoding.UTF8.GetString(Body.ToArray()));
            }
            else if (contentType.StartsWith("multipart/form-data", StringComparison.OrdinalIgnoreCase))
            {
                var boundaryIndex = contentType.IndexOf("boundary=", StringComparison.OrdinalIgnoreCase);
                if (boundaryIndex >= 0)
                {
                    var boundary = "--" + contentType.Substring(boundaryIndex + 9).Split(';')[0].Trim('"', ' ');
                    var text = Encoding.UTF8.GetString(Body.ToArray());
                    foreach (var part in text.Split(new[] { boundary }, StringSplitOptions.None))
                    {
                        var headerEnd = part.IndexOf("\r\n\r\n", StringComparison.Ordinal);
                        if (headerEnd < 0) continue;
                        var partHeaders = part.Substring(0, headerEnd);
                        var nameIndex = partHeaders.IndexOf("name=\"", StringComparison.OrdinalIgnoreCase);
                        if (nameIndex < 0 || partHeaders.IndexOf("filename=", StringComparison.OrdinalIgnoreCase) >= 0) continue;
                        var name = partHeaders.Substring(nameIndex + 6);
                        name = name.Substring(0, name.IndexOf('"'));
                        var value = part.Substring(headerEnd + 4);
                        if (value.EndsWith("\r\n", StringComparison.Ordinal)) value = value.Substring(0, value.Length - 2);
                        result[name] = value;
                    }
                }
            }
            Body.Position = 0;
            return result;
        }
    }

    public class Response
    {
        public Response()
        {
            StatusCode = HttpStatusCode.OK;
            ContentType = "text/html";
            Contents = NoBody;
            Headers = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
        }

        public static readonly Action<Stream> NoBody = s => { };

        public HttpStatusCode StatusCode { get; set; }
        public string ReasonPhrase { get; set; }
        public string ContentType { get; set; }
        public Action<Stream> Contents { get; set; }
        public IDictionary<string, string> Headers { get; set; }

        public static implicit operator Response(HttpStatusCode statusCode)
        {
            return new Response { StatusCode = statusCode };
        }

        public static implicit operator Response(int statusCode)
        {
            return new Response { StatusCode = (HttpStatusCode)statusCode };
        }

        public static implicit operator Response(string contents)
        {
            var bytes = Encoding.UTF8.GetBytes(contents ?? string.Empty);
            return new Response { ContentType = "text/html", Contents = s => s.Write(bytes, 0, bytes.Length) };
        }

        public static implicit operator Response(Action<Stream> streamFactory)
        {
            return new Response { Contents = streamFactory };
        }

        public static implicit operator Response(DynamicDictionaryValue value)
        {
            return value.Value as Response ?? (string)value;
        }
    }

    public class NancyContext : IDisposable
    {
        public NancyContext()
        {
            Items = new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase);
            Parameters = new DynamicDictionary();
        }

        public Request Request { get; set; }
        public Response Response { get; set; }
        public IDictionary<string, object> Items { get; private set; }
        public dynamic Parameters { get; set; }

        public void Dispose()
        {
            foreach (var disposable in Items.Values.OfType<IDisposable>().ToList())
                disposable.Dispose();
        }
    }
}
