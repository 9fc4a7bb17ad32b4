// Stand-in for the Microsoft.Owin context, request and response wrappers over the OWIN environment
// dictionary (package Microsoft.Owin), written from the callers in this tree.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Net;
using System.Security.Claims;
using System.Security.Principal;
using System.Text;
using System.Threading;
using System.Threading.Tasks;
using Microsoft.Owin.Security;

namespace Microsoft.Owin
{
    public abstract class OwinMiddleware
    {
        protected OwinMiddleware(OwinMiddleware next)
        {
            Next = next;
        }

        protected OwinMiddleware Next { get; set; }

        public abstract Task Invoke(IOwinContext context);
    }

    public interface IOwinContext
    {
        IOwinRequest Request { get; }
        IOwinResponse Response { get; }
        IAuthenticationManager Authentication { get; }
        IDictionary<string, object> Environment { get; }
        T Get<T>(string key);
        IOwinContext Set<T>(string key, T value);
    }

    public class OwinContext : IOwinContext
    {
        public OwinContext(IDictionary<string, object> environment)
        {
            if (environment == null) throw new ArgumentNullException("environment");
            Environment = environment;
            Request = new OwinRequest(environment);
            Response = new OwinResponse(environment);
            Authentication = new Security.AuthenticationManager(environment);
        }

        public IOwinRequest Request { get; private set; }
        public IOwinResponse Response { get; private set; }
        public IAuthenticationManager Authentication { get; private set; }
        public IDictionary<string, object> Environment { get; private set; }

        public T Get<T>(string key)
        {
            object value;
            return Environment.TryGetValue(key, out value) && value is T ? (T)value : default(T);
        }

        public IOwinContext Set<T>(string key, T value)
        {
            Environment[key] = value;
            return this;
        }
    }

    internal static class Env
    {
        public static T Get<T>(IDictionary<string, object> env, string key)
        {
            object value;
            return env.TryGetValue(key, out value) && value is T ? (T)value : default(T);
        }
    }

    public interface IOwinRequest
    {
        IDictionary<string, object> Environment { get; }
        string Method { get; set; }
        string Scheme { get; set; }
        bool IsSecure { get; }
        string Host { get; }
        PathString PathBase { get; set; }
        PathString Path { get; set; }
        string QueryString { get; set; }
        IReadableStringCollection Query { get; }
        Uri Uri { get; }
        IHeaderDictionary Headers { get; }
        string ContentType { get; }
        Stream Body { get; set; }
        string RemoteIpAddress { get; }
        CancellationToken CallCancelled { get; }
        IPrincipal User { get; set; }
        Task<IFormCollection> ReadFormAsync();
    }

    public class OwinRequest : IOwinRequest
    {
        public OwinRequest(IDictionary<string, object> environment)
        {
            Environment = environment;
        }

        public IDictionary<string, object> Environment { get; private set; }

        public string Method
        {
            get { return Env.Get<string>(Environment, "owin.RequestMethod"); }
            set { Environment["owin.RequestMethod"] = value; }
        }

        public string Scheme
        {
            get { return Env.Get<string>(Environment, "owin.RequestScheme"); }
            set { Environment["owin.RequestScheme"] = value; }
        }

        public bool IsSecure
        {
            get { return string.Equals(Scheme, "https", StringComparison.OrdinalIgnoreCase); }
        }

        public string Host
        {
            get { return Headers.Get("Host"); }
        }

        public PathString PathBase
        {
            get { return new PathString(Env.Get<string>(Environment, "owin.RequestPathBase")); }
            set { Environment["owin.RequestPathBase"] = value.Value ?? string.Empty; }
        }

        public PathString Path
        {
            get { return new PathString(Env.Get<string>(Environment, "owin.RequestPath")); }
            set { Environment["owin.RequestPath"] = value.Value ?? string.Empty; }
        }

        public string QueryString
        {
            get { return Env.Get<string>(Environment, "owin.RequestQueryString") ?? string.Empty; }
            set { Environment["owin.RequestQueryString"] = value ?? string.Empty; }
        }

        public IReadableStringCollection Query
        {
            get { return new ReadableStringCollection(FormParser.Parse(QueryString)); }
        }

        public Uri Uri
        {
            get
            {
                var query = QueryString;
                return new Uri(string.Format("{0}://{1}{2}{3}{4}", Scheme, Host, PathBase.Value, Path.Value,
                    string.IsNullOrEmpty(query) ? "" : "?" + query));
            }
        }

        public IHeaderDictionary Headers
        {
            get { return new HeaderDictionary(Env.Get<IDictionary<string, string[]>>(Environment, "owin.RequestHeaders")); }
        }

        public string ContentType
        {
            get { return Headers.Get("Content-Type"); }
        }

        public Stream Body
        {
            get { return Env.Get<Stream>(Environment, "owin.RequestBody"); }
            set { Environment["owin.RequestBody"] = value; }
        }

        public string RemoteIpAddress
        {
            get { return Env.Get<string>(Environment, "server.RemoteIpAddress"); }
        }

        public CancellationToken CallCancelled
        {
            get { return Env.Get<CancellationToken>(Environment, "owin.CallCancelled"); }
        }

        public IPrincipal User
        {
            get { return Env.Get<IPrincipal>(Environment, "server.User"); }
            set { Environment["server.User"] = value; }
        }

        /// <summary>
        /// Reads an application/x-www-form-urlencoded body once; the parsed form is kept in the
        /// environment and the body is rewound when it can be, so later readers see it whole.
        /// </summary>
        public async Task<IFormCollection> ReadFormAsync()
        {
            var form = Env.Get<IFormCollection>(Environment, "Microsoft.Owin.Form#collection");
            if (form != null) return form;
            string text = string.Empty;
            var body = Body;
            if (body != null)
            {
                using (var reader = new StreamReader(body, Encoding.UTF8, true, 4096, true))
                    text = await reader.ReadToEndAsync();
                if (body.CanSeek) body.Seek(0, SeekOrigin.Begin);
            }
            form = new FormCollection(FormParser.Parse(text));
            Environment["Microsoft.Owin.Form#collection"] = form;
            return form;
        }
    }

    public interface IOwinResponse
    {
        IDictionary<string, object> Environment { get; }
        int StatusCode { get; set; }
        string ReasonPhrase { get; set; }
        IHeaderDictionary Headers { get; }
        string ContentType { get; set; }
        long? ContentLength { get; set; }
        Stream Body { get; set; }
        void OnSendingHeaders(Action<object> callback, object state);
        void Write(string text);
        Task WriteAsync(string text);
    }

    public class OwinResponse : IOwinResponse
    {
        public OwinResponse(IDictionary<string, object> environment)
        {
            Environment = environment;
        }

        public IDictionary<string, object> Environment { get; private set; }

        public int StatusCode
        {
            get
            {
                object value;
                return Environment.TryGetValue("owin.ResponseStatusCode", out value) && value != null ? (int)value : 200;
            }
            set { Environment["owin.ResponseStatusCode"] = value; }
        }

        public string ReasonPhrase
        {
            get { return Env.Get<string>(Environment, "owin.ResponseReasonPhrase"); }
            set { Environment["owin.ResponseReasonPhrase"] = value; }
        }

        public IHeaderDictionary Headers
        {
            get { return new HeaderDictionary(Env.Get<IDictionary<string, string[]>>(Environment, "owin.ResponseHeaders")); }
        }

        public string ContentType
        {
            get { return Headers.Get("Content-Type"); }
            set { Headers.Set("Content-Type", value); }
        }

        public long? ContentLength
        {
            get
            {
                long value;
                return long.TryParse(Headers.Get("Content-Length"), NumberStyles.None, CultureInfo.InvariantCulture, out value) ? value : (long?)null;
            }
            set
            {
                if (value.HasValue) Headers.Set("Content-Length", value.Value.ToString(CultureInfo.InvariantCulture));
                else Headers.Remove("Content-Length");
            }
        }

        public Stream Body
        {
            get { return Env.Get<Stream>(Environment, "owin.ResponseBody"); }
            set { Environment["owin.ResponseBody"] = value; }
        }

        public void OnSendingHeaders(Action<object> callback, object state)
        {
            var register = Env.Get<Action<Action<object>, object>>(Environment, "server.OnSendingHeaders");
            if (register == null) throw new NotSupportedException("The server does not support OnSendingHeaders");
            register(callback, state);
        }

        public void Write(string text)
        {
            var bytes = Encoding.UTF8.GetBytes(text);
            Body.Write(bytes, 0, bytes.Length);
        }

        public Task WriteAsync(string text)
        {
            var bytes = Encoding.UTF8.GetBytes(text);
            return Body.WriteAsync(bytes, 0, bytes.Length);
        }
    }

    /// <summary>A request path, always empty or starting with '/'.</summary>
    public struct PathString : IEquatable<PathString>
    {
        private readonly string _value;

        public PathString(string value)
        {
            if (!string.IsNullOrEmpty(value) && value[0] != '/')
                throw new ArgumentException("The path in 'value' must start with '/'.", "value");
            _value = value;
        }

        public static readonly PathString Empty = new PathString(string.Empty);

        public string Value
        {
            get { return _value; }
        }

        public bool HasValue
        {
            get { return !string.IsNullOrEmpty(_value); }
        }

        public bool StartsWithSegments(PathString other)
        {
            PathString remaining;
            return StartsWithSegments(other, out remaining);
        }

        /// <summary>
        /// True when this path equals other or continues it after a '/', comparing without case;
        /// remaining gets the rest ("/api/x" and "/api" leave "/x"; "/apix" does not match "/api").
        /// </summary>
        public bool StartsWithSegments(PathString other, out PathString remaining)
        {
            var value1 = Value ?? string.Empty;
            var value2 = other.Value ?? string.Empty;
            if (value1.StartsWith(value2, StringComparison.OrdinalIgnoreCase) &&
                (value1.Length == value2.Length || value1[value2.Length] == '/'))
            {
                remaining = new PathString(value1.Substring(value2.Length));
                return true;
            }
            remaining = Empty;
            return false;
        }

        public PathString Add(PathString other)
        {
            return new PathString((Value ?? string.Empty) + other.Value);
        }

        public bool Equals(PathString other)
        {
            return string.Equals(Value ?? string.Empty, other.Value ?? string.Empty, StringComparison.OrdinalIgnoreCase);
        }

        public override bool Equals(object obj)
        {
            return obj is PathString && Equals((PathString)obj);
        }

        public override int GetHashCode()
        {
            return StringComparer.OrdinalIgnoreCase.GetHashCode(Value ?? string.Empty);
        }

        public static bool operator ==(PathString left, PathString right)
        {
            return left.Equals(right);
        }

        public static bool operator !=(PathString left, PathString right)
        {
            return !left.Equals(right);
        }

        public override string ToString()
        {
            return Value ?? string.Empty;
        }
    }

    public interface IReadableStringCollection : IEnumerable<KeyValuePair<string, string[]>>
    {
        string this[string key] { get; }
        string Get(string key);
        IList<string> GetValues(string key);
    }

    public class ReadableStringCollection : IReadableStringCollection
    {
        private readonly IDictionary<string, string[]> _store;

        public ReadableStringCollection(IDictionary<string, string[]> store)
        {
            _store = store ?? new Dictionary<string, string[]>(StringComparer.OrdinalIgnoreCase);
        }

        public string this[string key]
        {
            get { return Get(key); }
        }

        /// <summary>All values of the key joined with ','; null when the key is absent.</summary>
        public string Get(string key)
        {
            string[] values;
            return _store.TryGetValue(key, out values) && values != null ? string.Join(",", values) : null;
        }

        public IList<string> GetValues(string key)
        {
            string[] values;
            return _store.TryGetValue(key, out values) ? values : null;
        }

        public IEnumerator<KeyValuePair<string, string[]>> GetEnumerator()
        {
            return _store.GetEnumerator();
        }

        IEnumerator IEnumerable.GetEnumerator()
        {
            return GetEnumerator();
        }
    }

    public interface IFormCollection : IReadableStringCollection
    {
    }

    public class FormCollection : ReadableStringCollection, IFormCollection
    {
        public FormCollection(IDictionary<string, string[]> store) : base(store)
        {
        }
    }

    public interface IHeaderDictionary : IReadableStringCollection
    {
        new string this[string key] { get; set; }
        void Set(string key, string value);
        void Append(string key, string value);
        bool Remove(string key);
        bool ContainsKey(string key);
    }

    public class HeaderDictionary : IHeaderDictionary
    {
        private readonly IDictionary<string, string[]> _store;

        public HeaderDictionary(IDictionary<string, string[]> store)
        {
            _store = store ?? new Dictionary<string, string[]>(StringComparer.OrdinalIgnoreCase);
        }

        public string this[string key]
        {
            get { return Get(key); }
            set { Set(key, value); }
        }

        public string Get(string key)
        {
            string[] values;
            return _store.TryGetValue(key, out values) && values != null ? string.Join(",", values) : null;
        }

        public IList<string> GetValues(string key)
        {
            string[] values;
            return _store.TryGetValue(key, out values) ? values : null;
        }

        public void Set(string key, string value)
        {
            if (value == null) _store.Remove(key);
            else _store[key] = new[] { value };
        }

        public void Append(string key, string value)
        {
            string[] values;
            _store[key] = _store.TryGetValue(key, out values) && values != null ? values.Concat(new[] { value }).ToArray() : new[] { value };
        }

        public bool Remove(string key)
        {
            return _store.Remove(key);
        }

        public bool ContainsKey(string key)
        {
            return _store.ContainsKey(key);
        }

        public IEnumerator<KeyValuePair<string, string[]>> GetEnumerator()
        {
            return _store.GetEnumerator();
        }

        IEnumerator IEnumerable.GetEnumerator()
        {
            return GetEnumerator();
        }
    }

    /// <summary>Parses "a=1&amp;b=x+y" (query strings and url-encoded forms).</summary>
    internal static class FormParser
    {
        public static IDictionary<string, string[]> Parse(string text)
        {
            var result = new Dictionary<string, List<string>>(StringComparer.OrdinalIgnoreCase);
            if (!string.IsNullOrEmpty(text))
            {
                foreach (var pair in text.TrimStart('?').Split('&'))
                {
                    if (pair.Length == 0) continue;
                    var index = pair.IndexOf('=');
                    var name = Decode(index < 0 ? pair : pair.Substring(0, index));
                    var value = index < 0 ? string.Empty : Decode(pair.Substring(index + 1));
                    List<string> values;
                    if (!result.TryGetValue(name, out values)) result[name] = values = new List<string>();
                    values.Add(value);
                }
            }
            return result.ToDictionary(p => p.Key, p => p.Value.ToArray(), StringComparer.OrdinalIgnoreCase);
        }

        private static string Decode(string value)
        {
            return Uri.UnescapeDataString(value.Replace('+', ' '));
        }
    }
}

namespace Microsoft.Owin.Security
{
    /// <summary>The authenticated user of the request (environment key "server.User").</summary>
    public interface IAuthenticationManager
    {
        ClaimsPrincipal User { get; set; }
    }

    internal sealed class AuthenticationManager : IAuthenticationManager
    {
        private readonly IDictionary<string, object> _environment;

        public AuthenticationManager(IDictionary<string, object> environment)
        {
            _environment = environment;
        }

        public ClaimsPrincipal User
        {
            get
            {
                object user;
                if (!_environment.TryGetValue("server.User", out user) || user == null) return null;
                return user as ClaimsPrincipal ?? new ClaimsPrincipal((IPrincipal)user);
            }
            set { _environment["server.User"] = value; }
        }
    }
}
