// Stand-in plumbing (not a product): an HttpListener on 127.0.0.1 answering through a handler, for the web-API tests
// of Misc.Tests (043, 046) and 043's CRM stand-in (EasyCrmService.cs).
using System;
using System.Collections.Concurrent;
using System.Collections.Generic;
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Threading;

namespace LocalServices
{
    /// <summary>
    /// An HttpListener on 127.0.0.1 (free port) that records each request and answers with the
    /// test's handler (default: 200 with an empty JSON object).
    /// </summary>
    public sealed class FakeHttpServer : IDisposable
    {
        public sealed class Request
        {
            public string Method;
            public string PathAndQuery;
            public string Body;
            public WebHeaderCollection Headers;
            public string Query(string name) => System.Web.HttpUtility.ParseQueryString(new Uri("http://x" + PathAndQuery).Query)[name];
        }

        public sealed class Reply
        {
            public int Status = 200;
            public string Body = "{}";
            public Dictionary<string, string> Headers = new Dictionary<string, string>();
            public Reply(int status, string body) { Status = status; Body = body; }
        }

        private readonly HttpListener _listener = new HttpListener();
        private readonly Thread _thread;
        public readonly ConcurrentQueue<Request> Requests = new ConcurrentQueue<Request>();
        public Func<Request, Reply> Handler = r => new Reply(200, "{}");
        public Uri BaseAddress { get; }

        public FakeHttpServer(int port = 0)
        {
            if (port == 0)
            {
                var probe = new TcpListener(IPAddress.Loopback, 0);
                probe.Start();
                port = ((IPEndPoint)probe.LocalEndpoint).Port;
                probe.Stop();
            }
            BaseAddress = new Uri($"http://127.0.0.1:{port}/");
            _listener.Prefixes.Add(BaseAddress.ToString());
            _listener.Start();
            _thread = new Thread(Serve) { IsBackground = true };
            _thread.Start();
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
                    PathAndQuery = context.Request.Url.PathAndQuery,
                    Body = body,
                    Headers = new WebHeaderCollection { context.Request.Headers },
                };
                Requests.Enqueue(request);
                Reply reply;
                try { reply = Handler(request); }
                catch (Exception ex) { reply = new Reply(500, ex.Message); }
                context.Response.StatusCode = reply.Status;
                foreach (var header in reply.Headers) context.Response.Headers[header.Key] = header.Value;
                var bytes = Encoding.UTF8.GetBytes(reply.Body ?? "");
                context.Response.ContentType = "application/json";
                context.Response.ContentLength64 = bytes.Length;
                context.Response.OutputStream.Write(bytes, 0, bytes.Length);
                context.Response.Close();
            }
        }

        public Request[] Take()
        {
            var list = new List<Request>();
            Request r;
            while (Requests.TryDequeue(out r)) list.Add(r);
            return list.ToArray();
        }

        public void Dispose()
        {
            _listener.Stop();
            _listener.Close();
        }
    }
}
