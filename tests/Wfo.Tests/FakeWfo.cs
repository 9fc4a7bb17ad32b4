// Test helper: an HttpListener on 127.0.0.1 (free port) standing for the WFO service, its login
// service and SolnoVio's /wfo routes; it records each request and answers with the test's handler.
using System;
using System.Collections.Generic;
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Threading;

namespace Wfo.Tests
{
    public sealed class FakeWfo : IDisposable
    {
        public sealed class Request
        {
            public string Method;
            public string Path;
            public string Query;
            public string Body;
            public WebHeaderCollection Headers;
            public string this[string name] => System.Web.HttpUtility.ParseQueryString(Query + "&" + Body)[name];
        }

        private readonly HttpListener _listener = new HttpListener();
        private readonly List<Request> _requests = new List<Request>();

        /// <summary>Answers a request with a status and a body (default: 200 and ["0"]).</summary>
        public Func<Request, Tuple<int, string>> Handler = r => Tuple.Create(200, "[\"0\"]");

        public string BaseUrl { get; }

        public FakeWfo()
        {
            var probe = new TcpListener(IPAddress.Loopback, 0);
            probe.Start();
            int port = ((IPEndPoint)probe.LocalEndpoint).Port;
            probe.Stop();
            BaseUrl = $"http://127.0.0.1:{port}/";
            _listener.Prefixes.Add(BaseUrl);
            _listener.Start();
            new Thread(Serve) { IsBackground = true }.Start();
        }

        public Request[] Requests
        {
            get { lock (_requests) return _requests.ToArray(); }
        }

        private void Serve()
        {
            while (_listener.IsListening)
            {
                HttpListenerContext context;
                try { context = _listener.GetContext(); }
                catch { return; }
                string body;
                using (var reader = new StreamReader(context.Request.InputStream, Encoding.UTF8))
                    body = reader.ReadToEnd();
                var request = new Request
                {
                    Method = context.Request.HttpMethod,
                    Path = context.Request.Url.AbsolutePath,
                    Query = context.Request.Url.Query.TrimStart('?'),
                    Body = body,
                    Headers = new WebHeaderCollection { context.Request.Headers },
                };
                lock (_requests) _requests.Add(request);
                Tuple<int, string> reply;
                try { reply = Handler(request); }
                catch (Exception ex) { reply = Tuple.Create(500, ex.Message); }
                var bytes = Encoding.UTF8.GetBytes(reply.Item2 ?? "");
                context.Response.StatusCode = reply.Item1;
                context.Response.ContentType = "application/json";
                context.Response.ContentLength64 = bytes.Length;
                context.Response.OutputStream.Write(bytes, 0, bytes.Length);
                context.Response.Close();
            }
        }

        public void Dispose()
        {
            _listener.Stop();
            _listener.Close();
        }
    }
}
