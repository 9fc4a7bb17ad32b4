using System;
using System.Collections.Concurrent;
using System.Collections.Specialized;
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Threading;

namespace Gdpr.Tests
{
    /// <summary>A request as the local server received it.</summary>
    public class Received
    {
        public string Method;
        public string Path;
        public NameValueCollection Query;
        public NameValueCollection Headers;
        public string Body;
    }

    /// <summary>HttpListener on 127.0.0.1 (free port) answering each request with the given handler.</summary>
    public sealed class LocalServer : IDisposable
    {
        private readonly HttpListener _listener = new HttpListener();
        private readonly Func<Received, Tuple<int, string, string>> _handler;
        public readonly ConcurrentQueue<Received> Requests = new ConcurrentQueue<Received>();

        public LocalServer(Func<Received, Tuple<int, string, string>> handler)
        {
            _handler = handler;
            Port = FreeTcpPort();
            _listener.Prefixes.Add(string.Format("http://127.0.0.1:{0}/", Port));
            _listener.Start();
            new Thread(Loop) { IsBackground = true }.Start();
        }

        public int Port { get; private set; }

        public string BaseUrl { get { return string.Format("http://127.0.0.1:{0}/api/v1", Port); } }

        /// <summary>Status, content type and body.</summary>
        public static Tuple<int, string, string> Reply(int status, string contentType, string body)
        {
            return Tuple.Create(status, contentType, body);
        }

        public static int FreeTcpPort()
        {
            var l = new TcpListener(IPAddress.Loopback, 0);
            l.Start();
            int port = ((IPEndPoint)l.LocalEndpoint).Port;
            l.Stop();
            return port;
        }

        private void Loop()
        {
            while (_listener.IsListening)
            {
                HttpListenerContext ctx;
                try { ctx = _listener.GetContext(); }
                catch (Exception) { return; }
                var r = new Received
                {
                    Method = ctx.Request.HttpMethod,
                    Path = ctx.Request.Url.AbsolutePath,
                    Query = ctx.Request.QueryString,
                    Headers = ctx.Request.Headers,
                    Body = new StreamReader(ctx.Request.InputStream, Encoding.UTF8).ReadToEnd()
                };
                Requests.Enqueue(r);
                var reply = _handler(r);
                var bytes = Encoding.UTF8.GetBytes(reply.Item3 ?? "");
                ctx.Response.StatusCode = reply.Item1;
                ctx.Response.ContentType = reply.Item2;
                ctx.Response.ContentLength64 = bytes.Length;
                ctx.Response.OutputStream.Write(bytes, 0, bytes.Length);
                ctx.Response.Close();
            }
        }

        public void Dispose()
        {
            try { _listener.Stop(); _listener.Close(); } catch (Exception) { }
        }
    }
}
