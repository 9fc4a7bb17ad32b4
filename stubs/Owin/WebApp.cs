// Stand-in for Microsoft.Owin.Hosting.WebApp and the Microsoft.Owin.Host.HttpListener server: it
// builds the startup's pipeline and serves it over System.Net.HttpListener. Response bodies are
// buffered and sent with their real length once the pipeline has finished.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using System.Reflection;
using System.Threading;
using System.Threading.Tasks;
using Microsoft.Owin.Builder;
using Owin;
using AppFunc = System.Func<System.Collections.Generic.IDictionary<string, object>, System.Threading.Tasks.Task>;

namespace Microsoft.Owin.Hosting
{
    public static class WebApp
    {
        /// <summary>
        /// Creates TStartup, calls its Configuration(IAppBuilder) and listens on url
        /// ("http://host:port[/path]", host may be '+' or '*'). Dispose the result to stop.
        /// </summary>
        public static IDisposable Start<TStartup>(string url)
        {
            var startup = Activator.CreateInstance(typeof(TStartup), true);
            var configuration = typeof(TStartup).GetMethod("Configuration",
                BindingFlags.Instance | BindingFlags.Public | BindingFlags.NonPublic, null, new[] { typeof(IAppBuilder) }, null);
            if (configuration == null)
                throw new MissingMethodException(typeof(TStartup).FullName, "Configuration");
            return Start(url, app =>
            {
                try
                {
                    configuration.Invoke(startup, new object[] { app });
                }
                catch (TargetInvocationException e)
                {
                    throw e.InnerException;
                }
            });
        }

        public static IDisposable Start(string url, Action<IAppBuilder> startup)
        {
            if (url == null) throw new ArgumentNullException("url");
            if (startup == null) throw new ArgumentNullException("startup");
            var builder = new AppBuilder();
            builder.Properties["host.Addresses"] = url;
            startup(builder);
            var server = new HttpListenerServer(builder.BuildAppFunc(), url);
            server.Start();
            return server;
        }
    }

    internal sealed class HttpListenerServer : IDisposable
    {
        private readonly AppFunc _app;
        private readonly HttpListener _listener = new HttpListener();
        private readonly string _basePath;
        private readonly CancellationTokenSource _stop = new CancellationTokenSource();
        private int _pending;

        public HttpListenerServer(AppFunc app, string url)
        {
            _app = app;
            var prefix = url.EndsWith("/", StringComparison.Ordinal) ? url : url + "/";
            _listener.Prefixes.Add(prefix);
            // The part of the url after host:port is the path base of every request.
            var hostStart = prefix.IndexOf("://", StringComparison.Ordinal) + 3;
            var pathStart = prefix.IndexOf('/', hostStart);
            _basePath = prefix.Substring(pathStart).TrimEnd('/');
        }

        public void Start()
        {
            _listener.Start();
            Task.Run(AcceptLoop);
        }

        private async Task AcceptLoop()
        {
            while (!_stop.IsCancellationRequested)
            {
                HttpListenerContext context;
                try
                {
                    context = await _listener.GetContextAsync().ConfigureAwait(false);
                }
                catch (Exception)
                {
                    if (_stop.IsCancellationRequested || !_listener.IsListening) return;
                    continue;
                }
                Interlocked.Increment(ref _pending);
                var ignored = Task.Run(async () =>
                {
                    try
                    {
                        await Process(context).ConfigureAwait(false);
                    }
                    finally
                    {
                        Interlocked.Decrement(ref _pending);
                    }
                });
            }
        }

        private async Task Process(HttpListenerContext context)
        {
            var request = context.Request;
            var response = context.Response;
            var requestHeaders = new Dictionary<string, string[]>(StringComparer.OrdinalIgnoreCase);
            foreach (string name in request.Headers.AllKeys)
                requestHeaders[name] = request.Headers.GetValues(name);
            var responseHeaders = new Dictionary<string, string[]>(StringComparer.OrdinalIgnoreCase);
            var responseBody = new MemoryStream();
            var sendingHeaders = new List<Tuple<Action<object>, object>>();

            var path = Uri.UnescapeDataString(request.Url.AbsolutePath);
            var pathBase = string.Empty;
            if (_basePath.Length > 0 && path.StartsWith(_basePath, StringComparison.OrdinalIgnoreCase))
            {
                pathBase = path.Substring(0, _basePath.Length);
                path = path.Substring(_basePath.Length);
            }

            var env = new Dictionary<string, object>(StringComparer.Ordinal)
            {
                { "owin.Version", "1.0" },
                { "owin.CallCancelled", _stop.Token },
                { "owin.RequestMethod", request.HttpMethod },
                { "owin.RequestScheme", request.Url.Scheme },
                { "owin.RequestPathBase", pathBase },
                { "owin.RequestPath", path },
                { "owin.RequestQueryString", request.Url.Query.TrimStart('?') },
                { "owin.RequestProtocol", "HTTP/" + request.ProtocolVersion.ToString(2) },
                { "owin.RequestHeaders", requestHeaders },
                { "owin.RequestBody", request.InputStream },
                { "owin.ResponseHeaders", responseHeaders },
                { "owin.ResponseBody", responseBody },
                { "server.RemoteIpAddress", request.RemoteEndPoint.Address.ToString() },
                { "server.RemotePort", request.RemoteEndPoint.Port.ToString() },
                { "server.LocalIpAddress", request.LocalEndPoint.Address.ToString() },
                { "server.LocalPort", request.LocalEndPoint.Port.ToString() },
                { "server.IsLocal", request.IsLocal },
                { "server.OnSendingHeaders", new Action<Action<object>, object>((callback, state) => sendingHeaders.Add(Tuple.Create(callback, state))) },
            };

            try
            {
                try
                {
                    await _app(env).ConfigureAwait(false);
                }
                catch (Exception e)
                {
                    Console.Error.WriteLine("Unhandled exception in the OWIN pipeline: {0}", e);
                    env["owin.ResponseStatusCode"] = 500;
                    responseHeaders.Clear();
                    responseBody.SetLength(0);
                }
                for (int i = sendingHeaders.Count - 1; i >= 0; i--)
                    sendingHeaders[i].Item1(sendingHeaders[i].Item2);

                object status;
                response.StatusCode = env.TryGetValue("owin.ResponseStatusCode", out status) && status != null ? (int)status : 200;
                object reason;
                if (env.TryGetValue("owin.ResponseReasonPhrase", out reason) && reason != null)
                    response.StatusDescription = (string)reason;
                foreach (var header in responseHeaders)
                {
                    // The length is always the real one of the buffered body.
                    if (header.Key.Equals("Content-Length", StringComparison.OrdinalIgnoreCase)) continue;
                    if (header.Key.Equals("Transfer-Encoding", StringComparison.OrdinalIgnoreCase)) continue;
                    if (header.Key.Equals("Content-Type", StringComparison.OrdinalIgnoreCase))
                    {
                        response.ContentType = string.Join(",", header.Value);
                        continue;
                    }
                    foreach (var value in header.Value)
                        response.Headers.Add(header.Key, value);
                }
                var body = responseBody.ToArray();
                response.ContentLength64 = body.Length;
                if (body.Length > 0)
                    await response.OutputStream.WriteAsync(body, 0, body.Length).ConfigureAwait(false);
                response.Close();
            }
            catch (Exception e)
            {
                Console.Error.WriteLine("Error while sending the response: {0}", e.Message);
                try { response.Abort(); } catch { }
            }
        }

        public void Dispose()
        {
            _stop.Cancel();
            try
            {
                _listener.Stop();
                _listener.Close();
            }
            catch (ObjectDisposedException)
            {
            }
        }
    }
}
