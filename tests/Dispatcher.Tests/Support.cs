using System;
using System.Collections.Concurrent;
using System.IO;
using System.Net;
using System.Net.Http;
using System.Net.Sockets;
using System.Threading;
using LoadBalancer.Net;
using Newtonsoft.Json.Linq;
using QuaveVan;
using Xunit;

namespace Dispatcher.Tests
{
    internal static class Net
    {
        public static int FreePort()
        {
            var listener = new TcpListener(IPAddress.Loopback, 0);
            listener.Start();
            var port = ((IPEndPoint)listener.LocalEndpoint).Port;
            listener.Stop();
            return port;
        }

        /// <summary>
        /// Reads a program's output to its end on a thread of its own: a pool thread blocked on it would
        /// be missing to the tests that run beside it. The lines read so far are kept in the queue returned.
        /// </summary>
        public static ConcurrentQueue<string> Drain(StreamReader output)
        {
            var lines = new ConcurrentQueue<string>();
            new Thread(() =>
            {
                for (var line = output.ReadLine(); line != null; line = output.ReadLine()) lines.Enqueue(line);
            }) { IsBackground = true }.Start();
            return lines;
        }
    }

    /// <summary>
    /// A VBRPath of its own for the master: settings and a server list whose server takes no sessions,
    /// so that only the servers of a test take part in a rebalance; that server is a dispatcher's web
    /// side on 127.0.0.1 (Dispatcher). The master starts once: its listeners run until the process ends.
    /// </summary>
    public sealed class VbrPathFixture : IDisposable
    {
        private RunningMaster _master;

        public VbrPathFixture()
        {
            Root = Path.Combine(Path.GetTempPath(), "dispatcher-tests-" + Guid.NewGuid().ToString("N"));
            Directory.CreateDirectory(Path.Combine(Root, "config"));
            Dispatcher = new FakeDispatcher(new System.Collections.Generic.Dictionary<string, string> { { "getrdplist", AdminConsoleTests.RdpList } });
            File.WriteAllText(Path.Combine(Root, "config", "settings.json"), "{\"listeneraddress\":\"127.0.0.1\",\"clientpolltimer\":100}");
            File.WriteAllText(Path.Combine(Root, "autorun_applications.json"),
                "{\"Servers\":[{\"Guidkey\":\"autorun-key\",\"InstanceID\":\"autorun-1\",\"Description\":\"Autorun server\",\"BaseUri\":\"" + Dispatcher.BaseUri + "\",\"MaximumInstances\":0}]}");
            Environment.SetEnvironmentVariable("VBRPath", Root);
        }

        public string Root { get; private set; }

        public FakeDispatcher Dispatcher { get; private set; }

        internal RunningMaster Master
        {
            get { return _master ?? (_master = new RunningMaster()); }
        }

        public void Dispose()
        {
            _master?.Dispose();
            Dispatcher.Dispose();
            try { Directory.Delete(Root, true); } catch (Exception) { }
        }
    }

    /// <summary>After the other tests: its master keeps port 9001, which 008 in load-balancing mode takes too.</summary>
    [CollectionDefinition("Master", DisableParallelization = true)]
    public class MasterCollection : ICollectionFixture<VbrPathFixture>
    {
    }

    /// <summary>The master started as the dispatcher starts it, web routes on a free port of 127.0.0.1.</summary>
    internal sealed class RunningMaster : IDisposable
    {
        public RunningMaster()
        {
            HttpBase = $"http://127.0.0.1:{Net.FreePort()}/";
            // 009 listens for the servers on port 9001.
            SocketPort = 9001;
            Server = new LoadBalanceServer(new LbConfiguration { ServerIp = "127.0.0.1", ServerPort = SocketPort, BaseUri = HttpBase });
            Server.StartLoadBalancer();
            Http = new HttpClient(new HttpClientHandler { AllowAutoRedirect = false }) { Timeout = TimeSpan.FromSeconds(10) };
            // The web host comes up on a thread of its own.
            for (int i = 0; i < 100; i++)
            {
                try
                {
                    Http.GetAsync(HttpBase + "master/admin").Wait();
                    return;
                }
                catch (Exception)
                {
                    Thread.Sleep(100);
                }
            }
            throw new InvalidOperationException("The master did not answer on " + HttpBase);
        }

        public string HttpBase { get; private set; }
        public int SocketPort { get; private set; }
        public LoadBalanceServer Server { get; private set; }
        public HttpClient Http { get; private set; }

        public void Dispose()
        {
            Http.Dispose();
            Server.StopLoadBalancer();
            Server.Dispose();
        }
    }

    /// <summary>A server connected to the master's socket through LoadBalancer.Net.ApdDeflateSocket.</summary>
    internal sealed class SlaveConnection : IDisposable
    {
        private readonly BlockingCollection<string> _received = new BlockingCollection<string>();
        private readonly CancellationTokenSource _cancel = new CancellationTokenSource();

        public SlaveConnection(int port)
        {
            Socket = new ApdDeflateSocket(_cancel.Token);
            Assert.False(Socket.Connect("127.0.0.1", port), "connect");
            Socket.EventReceive = (s, message) =>
            {
                if (!string.IsNullOrEmpty(message)) _received.Add(message);
            };
        }

        public ApdDeflateSocket Socket { get; private set; }

        /// <summary>The next message from the master as JSON, or null after the timeout.</summary>
        public JObject Receive(int seconds = 10)
        {
            string message;
            return _received.TryTake(out message, TimeSpan.FromSeconds(seconds)) ? JObject.Parse(message) : null;
        }

        public JObject Request(string request)
        {
            Assert.True(Socket.Send(request) > 0, "send");
            return Receive();
        }

        public JObject Associate(string key, string instance, int clients, int maximum, string baseUri = "http://slave.test:9090/")
        {
            return Request($"\"associate\":{{\"Guidkey\":\"{key}\",\"InstanceID\":\"{instance}\",\"Description\":\"remote slave {instance}\",\"BaseUri\":\"{baseUri}\",\"MaximumInstances\":{maximum},\"ClientCount\":{clients}}},\"id\":\"{instance}\"");
        }

        public void Dispose()
        {
            _cancel.Cancel();
            Socket.Dispose();
        }
    }
}

namespace Dispatcher.Tests
{
    using System.Collections.Generic;
    using System.Text;
    using System.Threading.Tasks;

    /// <summary>
    /// A dispatcher's web side on 127.0.0.1 (its admin/ RPC commands): answers each command from a
    /// table and records the query strings it received.
    /// </summary>
    public sealed class FakeDispatcher : IDisposable
    {
        private readonly HttpListener _listener = new HttpListener();
        private readonly Dictionary<string, string> _answers;

        public FakeDispatcher(Dictionary<string, string> answers)
        {
            _answers = answers;
            Port = Net.FreePort();
            BaseUri = $"http://127.0.0.1:{Port}/";
            _listener.Prefixes.Add(BaseUri);
            _listener.Start();
            new Thread(Serve) { IsBackground = true }.Start();
        }

        public int Port { get; private set; }
        public string BaseUri { get; private set; }
        public ConcurrentQueue<string> Queries { get; } = new ConcurrentQueue<string>();
        /// <summary>"METHOD /path body" of each request.</summary>
        public ConcurrentQueue<string> Requests { get; } = new ConcurrentQueue<string>();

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
                var query = Uri.UnescapeDataString(context.Request.Url.Query.TrimStart('?'));
                Queries.Enqueue(query);
                using (var reader = new System.IO.StreamReader(context.Request.InputStream))
                    Requests.Enqueue(context.Request.HttpMethod + " " + context.Request.Url.AbsolutePath + " " + reader.ReadToEnd());
                var key = query.Split('=')[0];
                string answer;
                var body = Encoding.UTF8.GetBytes(_answers.TryGetValue(key, out answer) ? answer : "KO");
                context.Response.ContentLength64 = body.Length;
                context.Response.OutputStream.Write(body, 0, body.Length);
                context.Response.Close();
            }
        }

        public void Dispose()
        {
            _listener.Close();
        }
    }
}

namespace Dispatcher.Tests
{
    using System.Runtime.ExceptionServices;

    /// <summary>
    /// Runs the window tests one after another on one thread of their own (the WinForms of Mono keep
    /// windows to the thread that made them); a test that does not end in time fails instead of hanging.
    /// </summary>
    internal static class UiThread
    {
        private static readonly BlockingCollection<Action> Work = new BlockingCollection<Action>();

        static UiThread()
        {
            var thread = new Thread(() =>
            {
                foreach (var action in Work.GetConsumingEnumerable()) action();
            }) { IsBackground = true, Name = "window tests" };
            thread.SetApartmentState(ApartmentState.STA);
            thread.Start();
        }

        public static void Run(Action body, int seconds = 60)
        {
            ExceptionDispatchInfo error = null;
            var done = new ManualResetEventSlim();
            Work.Add(() =>
            {
                try
                {
                    body();
                }
                catch (Exception e)
                {
                    error = ExceptionDispatchInfo.Capture(e);
                }
                finally
                {
                    done.Set();
                }
            });
            if (!done.Wait(TimeSpan.FromSeconds(seconds))) throw new TimeoutException("The window test did not end in time.");
            error?.Throw();
        }
    }
}
