// Stand-in for Nancy.Hosting.Self's NancyHost, written from its callers in this tree: an HttpListener
// on the base URIs hands every request to the engine of the bootstrapper and writes its response back.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using System.Threading;
using System.Threading.Tasks;
using Nancy.Bootstrapper;

namespace Nancy.Hosting.Self
{
    public class NancyHost : IDisposable
    {
        private readonly INancyBootstrapper _bootstrapper;
        private readonly Uri[] _baseUris;
        private HttpListener _listener;
        private INancyEngine _engine;

        public NancyHost(INancyBootstrapper bootstrapper, params Uri[] baseUris)
        {
            if (bootstrapper == null) throw new ArgumentNullException("bootstrapper");
            if (baseUris == null || baseUris.Length == 0) throw new ArgumentException("At least one base URI is needed.", "baseUris");
            _bootstrapper = bootstrapper;
            _baseUris = baseUris;
        }

        public void Start()
        {
            _engine = _bootstrapper.GetEngine();
            var listener = new HttpListener();
            foreach (var uri in _baseUris)
            {
                var prefix = uri.ToString();
                listener.Prefixes.Add(prefix.EndsWith("/", StringComparison.Ordinal) ? prefix : prefix + "/");
            }
            listener.Start();
            _listener = listener;
            Task.Run(() => Listen(listener));
        }

        public void Stop()
        {
            var listener = _listener;
            _listener = null;
            if (listener == null) return;
            try
            {
                listener.Stop();
                listener.Close();
            }
            catch (ObjectDisposedException)
            {
            }
        }

        public void Dispose()
        {
            Stop();
        }

        private async Task Listen(HttpListener listener)
        {
            while (listener.IsListening)
            {
                HttpListenerContext context;
                try
                {
                    context = await listener.GetContextAsync().ConfigureAwait(false);
                }
                catch (Exception)
                {
                    return; // stopped
                }
                var _ = Task.Run(() => Process(context));
            }
        }

        private async Task Process(HttpListenerContext httpContext)
        {
            var response = httpContext.Response;
            try
            {
                var request = ToNancyRequest(httpContext.Request);
                using (var context = await _engine.HandleRequest(request, c => c, CancellationToken.None).ConfigureAwait(false))
                {
                    var nancyResponse = context.Response ?? new Response { StatusCode = HttpStatusCode.NotFound };
                    response.StatusCode = (int)nancyResponse.StatusCode;
                    if (nancyResponse.ReasonPhrase != null) response.StatusDescription = nancyResponse.ReasonPhrase;
                    foreach (var header in nancyResponse.Headers)
                    {
                        if (string.Equals(header.Key, "Content-Type", StringComparison.OrdinalIgnoreCase)) continue;
                        if (string.Equals(header.Key, "Location", StringComparison.OrdinalIgnoreCase)) response.RedirectLocation = header.Value;
                        else response.AddHeader(header.Key, header.Value);
                    }
                    if (nancyResponse.ContentType != null) response.ContentType = nancyResponse.ContentType;
                    using (var body = new MemoryStream())
                    {
                        nancyResponse.Contents(body);
                        response.ContentLength64 = body.Length;
                        body.Position = 0;
                        body.CopyTo(response.OutputStream);
                    }
                }
            }
            catch (Exception e)
            {
                Console.Error.WriteLine("NancyHost: {0}", e);
                try
                {
                    response.StatusCode = (int)HttpStatusCode.InternalServerError;
                }
                catch (Exception)
                {
                    // headers already sent
                }
            }
            finally
            {
                try
                {
                    response.Close();
                }
                catch (Exception)
                {
                }
            }
        }

        /// <summary>The path of the request is taken relative to the base URI it came in on.</summary>
        private Request ToNancyRequest(HttpListenerRequest request)
        {
            var url = request.Url;
            var basePath = _baseUris
                .Select(b => b.AbsolutePath.TrimEnd('/'))
                .Where(p => p.Length > 0 && url.AbsolutePath.StartsWith(p + "/", StringComparison.OrdinalIgnoreCase))
                .OrderByDescending(p => p.Length)
                .FirstOrDefault() ?? string.Empty;
            var path = url.AbsolutePath.Substring(basePath.Length);
            var nancyUrl = new Url
            {
                Scheme = url.Scheme,
                HostName = url.Host,
                Port = url.Port,
                BasePath = basePath,
                Path = string.IsNullOrEmpty(path) ? "/" : Uri.UnescapeDataString(path),
                Query = url.Query
            };
            var headers = request.Headers.AllKeys.ToDictionary(k => k, k => (IEnumerable<string>)request.Headers.GetValues(k), StringComparer.OrdinalIgnoreCase);
            byte[] body;
            using (var buffer = new MemoryStream())
            {
                if (request.HasEntityBody) request.InputStream.CopyTo(buffer);
                body = buffer.ToArray();
            }
            string ip = null;
            try
            {
                ip = request.RemoteEndPoint == null ? null : request.RemoteEndPoint.Address.ToString();
            }
            catch (NullReferenceException)
            {
                // the client has already gone (Mono's listener then has no connection to ask)
            }
            return new Request(request.HttpMethod, nancyUrl, new RequestStream(body), headers, ip);
        }
    }
}
