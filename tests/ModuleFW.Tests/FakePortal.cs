// Test helper: the Polyedro portal's REST services on an HttpListener at 127.0.0.1 (a free port).
// Each request is recorded (method, path, query, token header, body) and answered with the JSON
// queued for the end of its path; a path with no answer gets 404.
using System;
using System.Collections.Generic;
using System.Collections.Specialized;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Threading;

namespace ModuleFW.Tests
{
    public sealed class FakePortal : IDisposable
    {
        public sealed class Call
        {
            public string Method;
            public string Path;
            public NameValueCollection Query;
            public string Token;
            public string Body;
        }

        private readonly HttpListener _listener = new HttpListener();
        private readonly Dictionary<string, Tuple<int, string>> _answers = new Dictionary<string, Tuple<int, string>>();
        private readonly List<Call> _calls = new List<Call>();
        private readonly Thread _thread;

        public FakePortal()
        {
            var probe = new TcpListener(IPAddress.Loopback, 0);
            probe.Start();
            Port = ((IPEndPoint)probe.LocalEndpoint).Port;
            probe.Stop();
            _listener.Prefixes.Add("http://127.0.0.1:" + Port + "/");
            _listener.Start();
            _thread = new Thread(Serve) { IsBackground = true };
            _thread.Start();
            // Every call first logs in to the authentication service.
            Answer("auth/login", "{\"token\":\"TOKEN-1\",\"login_id\":\"9\"}");
        }

        public int Port { get; private set; }

        public string Url(string path)
        {
            return "http://127.0.0.1:" + Port + path;
        }

        /// <summary>The JSON answered (with this status) to the requests whose path ends with pathEnd.</summary>
        public void Answer(string pathEnd, string json, int status = 200)
        {
            lock (_answers) _answers[pathEnd] = Tuple.Create(status, json);
        }

        public IList<Call> CallsTo(string pathEnd)
        {
            lock (_calls) return _calls.Where(c => c.Path.EndsWith(pathEnd, StringComparison.Ordinal)).ToList();
        }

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
                var request = context.Request;
                string body;
                using (var reader = new StreamReader(request.InputStream, Encoding.UTF8)) body = reader.ReadToEnd();
                var call = new Call
                {
                    Method = request.HttpMethod,
                    Path = request.Url.AbsolutePath,
                    Query = request.QueryString,
                    Token = request.Headers["X-TS-TOKEN"],
                    Body = body,
                };
                lock (_calls) _calls.Add(call);

                Tuple<int, string> answer;
                lock (_answers) answer = _answers.Where(a => call.Path.EndsWith(a.Key, StringComparison.Ordinal)).Select(a => a.Value).FirstOrDefault();
                var bytes = Encoding.UTF8.GetBytes(answer == null ? "{}" : answer.Item2);
                context.Response.StatusCode = answer == null ? 404 : answer.Item1;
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
