using System;
using System.Collections.Concurrent;
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Threading.Tasks;

namespace Wms.Tests
{
    /// <summary>A WMS Web API on 127.0.0.1 that records each request and answers with the status and body set by the test.</summary>
    public sealed class FakeWms : IDisposable
    {
        private readonly HttpListener _listener = new HttpListener();
        public readonly BlockingCollection<(string Method, string Url, WebHeaderCollection Headers, string Body)> Requests = new BlockingCollection<(string, string, WebHeaderCollection, string)>();
        public int Status = 200;
        public string Reply = "{\"ResultList\":[]}";
        public string BaseUrl { get; }

        public FakeWms()
        {
            var l = new TcpListener(IPAddress.Loopback, 0);
            l.Start();
            int port = ((IPEndPoint)l.LocalEndpoint).Port;
            l.Stop();
            BaseUrl = "http://127.0.0.1:" + port + "/";
            _listener.Prefixes.Add(BaseUrl);
            _listener.Start();
            Task.Run(Serve);
        }

        private void Serve()
        {
            while (_listener.IsListening)
            {
                HttpListenerContext ctx;
                try { ctx = _listener.GetContext(); } catch { return; }
                string body = new StreamReader(ctx.Request.InputStream).ReadToEnd();
                Requests.Add((ctx.Request.HttpMethod, ctx.Request.Url.PathAndQuery, (WebHeaderCollection)ctx.Request.Headers, body));
                byte[] answer = Encoding.UTF8.GetBytes(Reply);
                ctx.Response.StatusCode = Status;
                ctx.Response.ContentType = "application/json";
                ctx.Response.OutputStream.Write(answer, 0, answer.Length);
                ctx.Response.Close();
            }
        }

        public (string Method, string Url, WebHeaderCollection Headers, string Body) Next()
        {
            if (!Requests.TryTake(out var r, 10000)) throw new TimeoutException("no request reached the WMS");
            return r;
        }

        public void Dispose() => _listener.Close();
    }
}
