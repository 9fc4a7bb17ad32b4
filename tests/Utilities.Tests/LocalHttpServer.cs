using System;
using System.Collections.Concurrent;
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Threading;

namespace Utilities.Tests
{
    /// <summary>
    /// Test helper: an HttpListener on 127.0.0.1 (free port) that answers each request with the
    /// handler's status and body and records the requests.
    /// </summary>
    public sealed class LocalHttpServer : IDisposable
    {
        public sealed class Request
        {
            public string Method;
            public string Path;
            public string Body;
            public WebHeaderCollection Headers = new WebHeaderCollection();
        }

        private readonly HttpListener _listener = new HttpListener();
        private readonly Func<Request, Tuple<int, string>> _handler;
        private readonly Thread _thread;

        public readonly ConcurrentQueue<Request> Requests = new ConcurrentQueue<Request>();

        public LocalHttpServer(Func<Request, Tuple<int, string>> handler)
        {
            _handler = handler;
            var probe = new TcpListener(IPAddress.Loopback, 0);
            probe.Start();
            var port = ((IPEndPoint)probe.LocalEndpoint).Port;
            probe.Stop();
            BaseUrl = "http://127.0.0.1:" + port;
            _listener.Prefixes.Add(BaseUrl + "/");
            _listener.Start();
            _thread = new Thread(Serve) { IsBackground = true };
            _thread.Start();
        }

        public string BaseUrl { get; }

        private void Serve()
        {
            while (_listener.IsListening)
            {
                HttpListenerContext context;
                try
                {
                    context = _listener.GetContext();
                }
                catch (Exception)
                {
                    return;
                }

                var request = new Request { Method = context.Request.HttpMethod, Path = context.Request.Url.PathAndQuery };
                foreach (string key in context.Request.Headers) request.Headers[key] = context.Request.Headers[key];
                using (var reader = new StreamReader(context.Request.InputStream)) request.Body = reader.ReadToEnd();
                Requests.Enqueue(request);

                var answer = _handler(request);
                var bytes = Encoding.UTF8.GetBytes(answer.Item2 ?? "");
                context.Response.StatusCode = answer.Item1;
                context.Response.ContentType = "application/json";
                context.Response.ContentLength64 = bytes.Length;
                context.Response.OutputStream.Write(bytes, 0, bytes.Length);
                context.Response.Close();
            }
        }

        public void Dispose()
        {
            _listener.Close();
        }
    }
}
