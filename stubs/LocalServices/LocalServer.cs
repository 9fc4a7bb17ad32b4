// Stand-in plumbing (not a product): an HttpListener on 127.0.0.1 (a free port, or the one given) that records
// each request and answers it through the handler of the stand-in or test that starts it. Linked by the REST
// tests (Rest.Tests, Wms.Tests) and the examples of 012, 013, 014, 015, 018, 042, 059, 062, 063, 064 and, through
// WmsService.cs, 175.
using System;
using System.Collections.Generic;
using System.Collections.Specialized;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Threading;

namespace LocalServices
{
    public class Recorded
    {
        public string Method;
        public string Path;
        public NameValueCollection Query;
        public NameValueCollection Headers;
        public string Body;
        public string Key { get { return Method + " " + Path; } }
    }

    public class Reply
    {
        public int Status = 200;
        public string Body = "";
        public byte[] Bytes;
        public string ContentType = "application/json";

        public static Reply Json(string body, int status = 200) { return new Reply { Body = body, Status = status }; }
        public static Reply Code(int status, string body = "") { return new Reply { Body = body, Status = status }; }
    }

    public sealed class LocalServer : IDisposable
    {
        private readonly HttpListener listener = new HttpListener();
        private readonly Func<Recorded, Reply> handler;
        private readonly List<Recorded> requests = new List<Recorded>();
        private readonly Thread thread;

        public string BaseUrl { get; private set; }

        public LocalServer(Func<Recorded, Reply> handler, int port = 0)
        {
            this.handler = handler;
            if (port == 0)
            {
                var probe = new TcpListener(IPAddress.Loopback, 0);
                probe.Start();
                port = ((IPEndPoint)probe.LocalEndpoint).Port;
                probe.Stop();
            }
            BaseUrl = "http://127.0.0.1:" + port;
            listener.Prefixes.Add(BaseUrl + "/");
            listener.Start();
            thread = new Thread(Loop) { IsBackground = true };
            thread.Start();
        }

        /// <summary>Answers by "METHOD /path" from the table; anything else gets 404.</summary>
        public LocalServer(Dictionary<string, Func<Recorded, Reply>> routes)
            : this(r => routes.ContainsKey(r.Key) ? routes[r.Key](r) : Reply.Code(404))
        {
        }

        public List<Recorded> Requests
        {
            get { lock (requests) return requests.ToList(); }
        }

        public Recorded Single(string key)
        {
            return Requests.Single(r => r.Key == key);
        }

        private void Loop()
        {
            while (listener.IsListening)
            {
                HttpListenerContext ctx;
                try { ctx = listener.GetContext(); }
                catch (Exception) { return; }
                try
                {
                    var rec = new Recorded
                    {
                        Method = ctx.Request.HttpMethod,
                        Path = ctx.Request.Url.AbsolutePath,
                        Query = ctx.Request.QueryString,
                        Headers = ctx.Request.Headers,
                        Body = new StreamReader(ctx.Request.InputStream, Encoding.UTF8).ReadToEnd()
                    };
                    lock (requests) requests.Add(rec);
                    Reply reply;
                    try { reply = handler(rec); }
                    catch (Exception ex) { reply = Reply.Code(599, ex.Message); }
                    byte[] data = reply.Bytes ?? Encoding.UTF8.GetBytes(reply.Body ?? "");
                    ctx.Response.StatusCode = reply.Status;
                    ctx.Response.ContentType = reply.ContentType;
                    ctx.Response.ContentLength64 = data.Length;
                    ctx.Response.OutputStream.Write(data, 0, data.Length);
                    ctx.Response.OutputStream.Close();
                }
                catch (Exception)
                {
                }
            }
        }

        public void Dispose()
        {
            try { listener.Close(); } catch (Exception) { }
        }
    }

    public static class Hash
    {
        public static string Sha256(string text)
        {
            using (var sha = System.Security.Cryptography.SHA256.Create())
                return string.Concat(sha.ComputeHash(Encoding.ASCII.GetBytes(text)).Select(b => b.ToString("x2")));
        }

        /// <summary>The login digest of the hub clients: sha256(sha256(lower(user)+lower(pwd)) + nonce).</summary>
        public static string Digest(string user, string pwd, string nonce)
        {
            return Sha256(Sha256(user.ToLower() + pwd.ToLower()) + nonce);
        }
    }
}
