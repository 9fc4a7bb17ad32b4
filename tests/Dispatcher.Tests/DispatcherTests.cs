using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Http;
using System.Threading;
using LoadBalancer.Net;
using Newtonsoft.Json.Linq;
using Xunit;

namespace Dispatcher.Tests
{
    /// <summary>
    /// The dispatcher (008) as its own process, started as the README says: from a folder of its own
    /// that holds its test settings (config.test), with a stand-in master that records what it is told.
    /// </summary>
    public class DispatcherProcess : IDisposable
    {
        private Process _process;
        private System.Collections.Concurrent.ConcurrentQueue<string> _output, _errors;

        public DispatcherProcess() : this("WPFDispatch.exe")
        {
        }

        /// <summary>
        /// Started by another program of its folder that runs the dispatcher (DispatcherExitHarness.exe);
        /// with load balancing, 008 starts the master (009) with the master's settings under VBRPath.
        /// A port that Net.FreePort let go can be taken before 008 binds it (by another 008, a master or a
        /// session's socket); 008 then answers as another or not at all, and is started again on new ports.
        /// </summary>
        protected DispatcherProcess(string program, bool loadBalancing = false)
        {
            Http = new HttpClient { Timeout = TimeSpan.FromSeconds(20) };
            var failures = "";
            for (var tries = 1; ; tries++)
            {
                try
                {
                    Start(program, loadBalancing);
                    return;
                }
                catch (Exception e)
                {
                    Stop();
                    failures += e.Message + Environment.NewLine;
                    if (tries == 3) throw new InvalidOperationException(failures);
                }
            }
        }

        private void Start(string program, bool loadBalancing)
        {
            Master = new FakeDispatcher(new Dictionary<string, string>());
            Folder = Path.Combine(Path.GetTempPath(), "dispatcher-008-" + Guid.NewGuid().ToString("N"));
            Directory.CreateDirectory(Folder);
            foreach (var file in Directory.GetFiles(AppDomain.CurrentDomain.BaseDirectory))
                File.Copy(file, Path.Combine(Folder, Path.GetFileName(file)));
            WebPort = Net.FreePort();
            SocketPort = Net.FreePort();
            var config = JObject.Parse(File.ReadAllText(Path.Combine(Folder, "config.test")));
            config["WebServer"] = "127.0.0.1@" + WebPort;
            config["serverPORT"] = SocketPort;
            config["localPORT"] = Net.FreePort();
            config["UriHttpMasterTp"] = Master.BaseUri;
            config["EnableLoadBalacing"] = loadBalancing;
            Directory.CreateDirectory(Path.Combine(Folder, "config"));
            File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "vbr", "config", "settings.json"), Path.Combine(Folder, "config", "settings.json"));
            File.WriteAllText(Path.Combine(Folder, "config.test"), config.ToString());

            // The program reads the dispatcher's application settings (TraceRouteHost).
            if (program != "WPFDispatch.exe")
                File.Copy(Path.Combine(Folder, "WPFDispatch.exe.config"), Path.Combine(Folder, program + ".config"), true);
            Prepare();
            var start = new ProcessStartInfo("mono", program)
            {
                WorkingDirectory = Folder,
                UseShellExecute = false,
                RedirectStandardInput = true,
                RedirectStandardOutput = true,
                RedirectStandardError = true
            };
            start.EnvironmentVariables["MONO_IOMAP"] = "all";
            start.EnvironmentVariables["VBRPath"] = Folder + "/";
            _process = Process.Start(start);
            _output = Net.Drain(_process.StandardOutput);
            _errors = Net.Drain(_process.StandardError);
            WaitForWebServer();
        }

        /// <summary>What a fixture puts in the dispatcher's folder before it starts.</summary>
        protected virtual void Prepare()
        {
        }

        public string Folder { get; private set; }
        public int WebPort { get; private set; }
        public int SocketPort { get; private set; }
        public FakeDispatcher Master { get; private set; }
        public HttpClient Http { get; private set; }

        public string BaseUri
        {
            get { return $"http://127.0.0.1:{WebPort}/"; }
        }

        /// <summary>Until 008 answers as itself: with its own serverPORT, and no port of its in use.</summary>
        public void WaitForWebServer()
        {
            var deadline = DateTime.Now.AddSeconds(60);
            while (DateTime.Now < deadline)
            {
                if (Log().Contains("Address already in use")) throw new InvalidOperationException(Output("The dispatcher found a port of its in use"));
                string config = null;
                try
                {
                    config = Admin("getconfig");
                }
                catch (Exception)
                {
                }
                if (config != null && config.StartsWith("{", StringComparison.Ordinal) && (int?)JObject.Parse(config)["serverPORT"] == SocketPort) return;
                if (config != null) throw new InvalidOperationException(Output("Another program answered on " + BaseUri + ": " + config));
                if (_process.HasExited) throw new InvalidOperationException(Output("The dispatcher ended with code " + _process.ExitCode));
                Thread.Sleep(250);
            }
            throw new TimeoutException(Output("The dispatcher's web server did not answer on " + BaseUri));
        }

        private string Log()
        {
            var logs = Path.Combine(Folder, "logs");
            return Directory.Exists(logs) ? string.Concat(Directory.GetFiles(logs).Select(File.ReadAllText)) : "";
        }

        private string Output(string what)
        {
            return $"{what} (web port {WebPort}, serverPORT {SocketPort}).\nIts output:\n{string.Join("\n", _output)}\nIts errors:\n{string.Join("\n", _errors)}\nIts log:\n{Log()}";
        }

        public Process Process
        {
            get { return _process; }
        }

        public string Admin(string command)
        {
            return Http.GetStringAsync(BaseUri + "admin/?" + command).Result;
        }

        public void Dispose()
        {
            Stop();
            Http.Dispose();
        }

        private void Stop()
        {
            try
            {
                if (!_process.HasExited) _process.Kill();
                _process.WaitForExit(10000);
            }
            catch (Exception)
            {
            }
            Master?.Dispose();
            try { Directory.Delete(Folder, true); } catch (Exception) { }
        }
    }

    /// <summary>008: its web server, its admin commands and its client socket.</summary>
    public class DispatcherTests : IClassFixture<DispatcherProcess>
    {
        private readonly DispatcherProcess _dispatcher;

        public DispatcherTests(DispatcherProcess dispatcher)
        {
            _dispatcher = dispatcher;
        }

        private HttpResponseMessage Get(string path)
        {
            return _dispatcher.Http.GetAsync(_dispatcher.BaseUri + path).Result;
        }

        [Fact]
        public void WebServer_ServesCachedImagesHypermediaAndTheLogPost()
        {
            var cache = Path.Combine(_dispatcher.Folder, "cache");
            File.WriteAllBytes(Path.Combine(cache, "logo.png"), new byte[] { 137, 80, 78, 71 });
            var image = Get("image_cache/logo.png");
            Assert.Equal(HttpStatusCode.OK, image.StatusCode);
            Assert.Equal("image/png", image.Content.Headers.ContentType.MediaType);
            Assert.Equal(new byte[] { 137, 80, 78, 71 }, image.Content.ReadAsByteArrayAsync().Result);
            Assert.Equal(HttpStatusCode.NotFound, Get("image_cache/missing.png").StatusCode);
            Assert.Equal(HttpStatusCode.NotFound, Get("image_cache/..%2Fconfig.test").StatusCode);

            // The dispatcher puts its own picture in the hypermedia cache at start.
            var hypermedia = Get("hypermedia?f=dispatcher");
            Assert.Equal(HttpStatusCode.OK, hypermedia.StatusCode);
            Assert.Equal("image/jpeg", hypermedia.Content.Headers.ContentType.MediaType);
            Assert.Equal(HttpStatusCode.NotFound, Get("hypermedia?f=nothing").StatusCode);

            var log = _dispatcher.Http.PostAsync(_dispatcher.BaseUri + "log", new StringContent("client log")).Result;
            Assert.Equal(HttpStatusCode.OK, log.StatusCode);
        }

        [Fact]
        public void AdminCommands_ReportSessionsCountersAndWorkareas()
        {
            // The demo licence starts one RDP session.
            var sessions = (JArray)JObject.Parse(_dispatcher.Admin("getrdplist"))["rdplist"];
            Assert.Single(sessions);
            Assert.Equal("127.0.0.1:3389", (string)sessions[0]["Rdpserver"]);
            Assert.Empty((JArray)JObject.Parse(_dispatcher.Admin("getrdp=nobody"))["rdp"]);
            Assert.False(string.IsNullOrEmpty((string)JObject.Parse(_dispatcher.Admin("getcounters"))["hostname"]));
            Assert.StartsWith("KO", _dispatcher.Admin("activewa=nobody@VBRPipe1"));
            Assert.Equal("OK", _dispatcher.Admin("closerdp=1"));
            Assert.Equal("OK", _dispatcher.Admin("closeallrdp"));
            // Exactly one known command per request.
            Assert.Equal(HttpStatusCode.NotImplemented, Get("admin/?nosuchcommand").StatusCode);
            Assert.Equal(HttpStatusCode.NotImplemented, Get("admin/?getrdplist&getconfig").StatusCode);
        }

        [Fact]
        public void AdminCommands_LoadAndSaveTheConfiguration()
        {
            var config = JObject.Parse(_dispatcher.Admin("getconfig"));
            Assert.Equal(_dispatcher.SocketPort, (int)config["serverPORT"]);
            config["serverID"] = "Dispatcher_Test";
            Assert.Equal("OK - New configuration loaded", _dispatcher.Admin("setconfig=" + Uri.EscapeDataString(config.ToString(Newtonsoft.Json.Formatting.None))));
            Assert.Equal("Dispatcher_Test", (string)JObject.Parse(_dispatcher.Admin("getconfig"))["serverID"]);
            Assert.Equal("KO - Load error", _dispatcher.Admin("setconfig=" + Uri.EscapeDataString("{not json")));

            Assert.Equal("OK - Configuration saved", _dispatcher.Admin("saveconfig=false"));
            var saved = File.ReadAllText(Path.Combine(_dispatcher.Folder, "config.ini"));
            // Stored encrypted, not as JSON.
            Assert.DoesNotContain("Dispatcher_Test", saved);
            Assert.NotEqual('{', saved[0]);

            // The test configuration is saved as the dispatcher reads it back at start: plain JSON.
            Assert.Equal("OK - Configuration saved", _dispatcher.Admin("saveconfig=true"));
            Assert.Equal("Dispatcher_Test", (string)JObject.Parse(File.ReadAllText(Path.Combine(_dispatcher.Folder, "config.test")))["serverID"]);
        }

        [Fact]
        public void AdminCommands_ManageTheLogConfigurationAndItsViewers()
        {
            var file = Path.Combine(_dispatcher.Folder, "NLog.config");
            Assert.Equal(File.ReadAllText(file), _dispatcher.Admin("getlogcfg"));

            Assert.Equal("OK - Add Remote Viewer execute", _dispatcher.Admin("addremoteviewer=127.0.0.1:9876"));
            Assert.Contains("udp://127.0.0.1:9876", File.ReadAllText(file));
            Assert.Equal("OK - Remove Remote Viewer execute", _dispatcher.Admin("delremoteviewer=127.0.0.1:9876"));
            Assert.DoesNotContain("127.0.0.1:9876", File.ReadAllText(file));

            var changed = File.ReadAllText(file).Replace("minlevel=\"Info\"", "minlevel=\"Debug\"");
            Assert.Equal("OK - Configuration Logger saved", _dispatcher.Admin("savelogcfg=" + Uri.EscapeDataString(changed)));
            Assert.Contains("minlevel=\"Debug\"", File.ReadAllText(file));
        }

        [Fact]
        public void Socket_GivesEachClientAPipe_AndTheMasterIsTold()
        {
            var received = new System.Collections.Concurrent.BlockingCollection<string>();
            using (var client = new ApdDeflateSocket(CancellationToken.None))
            {
                Assert.False(client.Connect("127.0.0.1", _dispatcher.SocketPort));
                client.EventReceive = (s, m) => received.Add(m);
                string first;
                Assert.True(received.TryTake(out first, 20000));
                Assert.Contains("dispatcher_pipe_ready", first);
            }
            // The listener reported this dispatcher as Normal when it started (on a thread of its own).
            Func<string, bool> normal = r => r.StartsWith("POST /master/admin/slavestatus", StringComparison.Ordinal) && r.Contains("status=Normal");
            var deadline = DateTime.Now.AddSeconds(20);
            while (!_dispatcher.Master.Requests.Any(normal) && DateTime.Now < deadline) Thread.Sleep(200);
            Assert.Contains(_dispatcher.Master.Requests, r => normal(r));
        }
    }

    /// <summary>
    /// 008's session cache: the portal keeps each client's session data in PostgreSQL (bp098_tbcache,
    /// keyed by the MD5 of its token); a client that starts a program with that token gets it. The
    /// local server comes from servers/start-postgres.sh (run here when it is not up yet).
    /// </summary>
    public class DispatcherSessionCacheTests : IClassFixture<DispatcherProcess>
    {
        private const string Connection = "Host=127.0.0.1;Port=5432;Username=postgres;Password=postgres;Database=dbportale;Timeout=5";
        private readonly DispatcherProcess _dispatcher;

        public DispatcherSessionCacheTests(DispatcherProcess dispatcher)
        {
            _dispatcher = dispatcher;
        }

        private static Npgsql.NpgsqlConnection OpenCache()
        {
            try
            {
                var connection = new Npgsql.NpgsqlConnection(Connection);
                connection.Open();
                return connection;
            }
            catch (Exception)
            {
                var script = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "servers", "start-postgres.sh"));
                using (var start = Process.Start(new ProcessStartInfo("bash", $"\"{script}\"") { UseShellExecute = false }))
                    start.WaitForExit(120000);
                var connection = new Npgsql.NpgsqlConnection(Connection);
                connection.Open();
                return connection;
            }
        }

        [Fact]
        public void StartCommands_TakeTheSessionOfTheirTokensFromThePortalCache()
        {
            // A client whose cache row is no session, then two in a row: the pipes share one connection to the cache.
            var previous = StartWithTheSessionOfANewToken(false);
            for (var i = 0; i < 2; i++)
            {
                // The client before has left: the one RDP session is freed for the next.
                var deadline = DateTime.Now.AddSeconds(20);
                while (Rdp(previous).Count > 0 && DateTime.Now < deadline) Thread.Sleep(200);
                previous = StartWithTheSessionOfANewToken();
            }
        }

        private JArray Rdp(string session)
        {
            return (JArray)JObject.Parse(_dispatcher.Admin("getrdp=" + session))["rdp"];
        }

        private string StartWithTheSessionOfANewToken(bool isSession = true)
        {
            var token = "token-" + Guid.NewGuid().ToString("N");
            string key;
            using (var md5 = System.Security.Cryptography.MD5.Create())
                key = string.Concat(md5.ComputeHash(System.Text.Encoding.UTF8.GetBytes(token)).Select(b => b.ToString("x2")));
            var xml = "<?xml version=\"1.0\"?><sessione><utente><login>mrossi</login></utente><client><remote_ip>10.1.1.1</remote_ip></client></sessione>";
            using (var cache = OpenCache())
            using (var insert = new Npgsql.NpgsqlCommand("INSERT INTO bp098_tbcache (bp098_key, bp098_value) VALUES (@key, @value)", cache))
            {
                insert.Parameters.AddWithValue("@key", key);
                insert.Parameters.AddWithValue("@value", isSession ? Convert.ToBase64String(System.Text.Encoding.UTF8.GetBytes("header " + xml)) : "no session");
                insert.ExecuteNonQuery();
            }

            var received = new System.Collections.Concurrent.BlockingCollection<string>();
            using (var client = new ApdDeflateSocket(CancellationToken.None))
            {
                Assert.False(client.Connect("127.0.0.1", _dispatcher.SocketPort));
                client.EventReceive = (s, m) => received.Add(m);
                string ready;
                Assert.True(received.TryTake(out ready, 20000));
                var session = "S" + Guid.NewGuid().ToString("N").Substring(0, 8);
                client.Send($"{{\"action\":\"system\",\"sub\":\"execute\",\"sessionID\":\"{session}\",\"workareaID\":\"W1\",\"procID\":\"1\",\"GW_TOKEN\":\"{token}\",\"value\":\"program\"}}\n");

                // The session data is kept for the program as datisessioni/<session>.xml under VBRPath.
                var file = Path.Combine(_dispatcher.Folder, "datisessioni", session + ".xml");
                var deadline = DateTime.Now.AddSeconds(20);
                while (isSession && !File.Exists(file) && DateTime.Now < deadline) Thread.Sleep(200);
                if (isSession) Assert.Equal(xml, File.ReadAllText(file));
                // The RDP session is then bound to the client's session.
                while (Rdp(session).Count == 0 && DateTime.Now < deadline) Thread.Sleep(200);
                Assert.Single(Rdp(session));
                return session;
            }
        }
    }

    /// <summary>
    /// 008 whose demo session starts a stand-in for its RDP controller program: a script that writes its
    /// arguments, so that the test connects to the session's --port in the controller's place.
    /// </summary>
    public sealed class DispatcherControllerProcess : DispatcherProcess
    {
        public DispatcherControllerProcess() : base("WPFDispatch.exe")
        {
        }

        protected override void Prepare()
        {
            var script = Path.Combine(Folder, "RdpController", "RdpController.exe");
            Directory.CreateDirectory(Path.GetDirectoryName(script));
            File.WriteAllText(script, "#!/bin/sh\necho \"$@\" > \"" + script + ".args\"\n");
            Process.Start("chmod", "+x " + script).WaitForExit();
        }

        public int ControllerPort()
        {
            var args = Path.Combine(Folder, "RdpController", "RdpController.exe.args");
            var deadline = DateTime.Now.AddSeconds(20);
            while (!File.Exists(args) && DateTime.Now < deadline) Thread.Sleep(200);
            var words = File.ReadAllText(args).Split(' ');
            return int.Parse(words[Array.IndexOf(words, "--port") + 1]);
        }
    }

    /// <summary>008: a pipe whose client leaves while a system notice of its RDP session waits for an answer.</summary>
    public class DispatcherPipeCloseTests : IClassFixture<DispatcherControllerProcess>
    {
        private readonly DispatcherControllerProcess _dispatcher;

        public DispatcherPipeCloseTests(DispatcherControllerProcess dispatcher)
        {
            _dispatcher = dispatcher;
        }

        [Fact]
        public void ClientLeavingWithANoticeOpen_FreesItsSession()
        {
            var session = "S" + Guid.NewGuid().ToString("N").Substring(0, 8);
            using (var controller = new System.Net.Sockets.TcpClient("127.0.0.1", _dispatcher.ControllerPort()) { ReceiveTimeout = 20000 })
            {
                var received = new System.Collections.Concurrent.BlockingCollection<string>();
                using (var client = new ApdDeflateSocket(CancellationToken.None))
                {
                    Assert.False(client.Connect("127.0.0.1", _dispatcher.SocketPort));
                    client.EventReceive = (s, m) => received.Add(m);
                    string message;
                    Assert.True(received.TryTake(out message, 20000));
                    client.Send($"{{\"action\":\"system\",\"sub\":\"execute\",\"sessionID\":\"{session}\",\"workareaID\":\"W1\",\"procID\":\"1\",\"value\":\"program\"}}\n");

                    // The session asks its controller to start the program on the pipe's desk; the controller
                    // reports it started, then a notice for that desk, which the client is shown.
                    var desk = (string)JObject.Parse(new StreamReader(controller.GetStream()).ReadLine())["desk"];
                    var answer = System.Text.Encoding.ASCII.GetBytes($"{{\"action\":\"start\",\"idp\":\"{desk}\"}}\n{{\"action\":\"message\",\"idp\":\"{desk}\",\"value\":\"notice\"}}\n");
                    controller.GetStream().Write(answer, 0, answer.Length);
                    while (received.TryTake(out message, 20000) && !message.Contains("HBECCA1")) { }
                    Assert.Contains("HBECCA1", message);
                }

                // The pipe waits a while for the notice's answer, then closes and frees the session.
                var deadline = DateTime.Now.AddSeconds(40);
                while (Rdp(session).Count > 0 && DateTime.Now < deadline) Thread.Sleep(500);
                Assert.Empty(Rdp(session));
            }
        }

        private JArray Rdp(string session)
        {
            return (JArray)JObject.Parse(_dispatcher.Admin("getrdp=" + session))["rdp"];
        }
    }

    /// <summary>008: restart by its admin command (StopServer, then StartServer).</summary>
    public class DispatcherRestartTests : IClassFixture<DispatcherProcess>
    {
        private readonly DispatcherProcess _dispatcher;

        public DispatcherRestartTests(DispatcherProcess dispatcher)
        {
            _dispatcher = dispatcher;
        }

        [Fact]
        public void RestartCommand_StopsAndStartsTheServers()
        {
            // The answer comes before the restart; the servers that come back show that it ran.
            Assert.Equal("OK - Server restart....", _dispatcher.Admin("restart"));
            Thread.Sleep(1000);
            _dispatcher.WaitForWebServer();
            Assert.Single((JArray)JObject.Parse(_dispatcher.Admin("getrdplist"))["rdplist"]);
            // Stopping marks the dispatcher Inactive with the master, starting marks it Normal again.
            var deadline = DateTime.Now.AddSeconds(20);
            while (_dispatcher.Master.Requests.Count(r => r.Contains("status=Normal")) < 2 && DateTime.Now < deadline) Thread.Sleep(200);
            Assert.Contains(_dispatcher.Master.Requests, r => r.Contains("status=Inactive"));
            Assert.Equal(2, _dispatcher.Master.Requests.Count(r => r.Contains("status=Normal")));
        }
    }

    /// <summary>008 started through its Program.Main by DispatcherExitHarness, which chooses File -> Exit.</summary>
    public sealed class DispatcherExitProcess : DispatcherProcess
    {
        public DispatcherExitProcess() : base("DispatcherExitHarness.exe")
        {
        }
    }

    /// <summary>008: File -> Exit.</summary>
    public class DispatcherExitTests : IClassFixture<DispatcherExitProcess>
    {
        private readonly DispatcherExitProcess _dispatcher;

        public DispatcherExitTests(DispatcherExitProcess dispatcher)
        {
            _dispatcher = dispatcher;
        }

        [Fact]
        public void FileExit_StopsTheServers_AndTellsTheMaster()
        {
            _dispatcher.Process.StandardInput.WriteLine("exit");

            // The web server and the client socket close, and the master hears that this dispatcher is inactive.
            var deadline = DateTime.Now.AddSeconds(30);
            while (!_dispatcher.Master.Requests.Any(r => r.Contains("status=Inactive")) && DateTime.Now < deadline) Thread.Sleep(200);
            Assert.Contains(_dispatcher.Master.Requests, r => r.StartsWith("POST /master/admin/slavestatus", StringComparison.Ordinal) && r.Contains("status=Inactive"));
            Assert.ThrowsAny<Exception>(() => _dispatcher.Admin("getconfig"));
            using (var client = new System.Net.Sockets.TcpClient())
                Assert.ThrowsAny<Exception>(() => client.Connect("127.0.0.1", _dispatcher.SocketPort));
        }
    }

    /// <summary>008 in load-balancing mode (the master's web routes on its web address), through its Program.Main.</summary>
    public sealed class DispatcherLoadBalancingProcess : DispatcherProcess
    {
        public DispatcherLoadBalancingProcess() : base("DispatcherExitHarness.exe", true)
        {
        }
    }

    /// <summary>008 in load-balancing mode: its window answers and File -> Exit ends it.</summary>
    public class DispatcherLoadBalancingTests : IClassFixture<DispatcherLoadBalancingProcess>
    {
        private readonly DispatcherLoadBalancingProcess _dispatcher;

        public DispatcherLoadBalancingTests(DispatcherLoadBalancingProcess dispatcher)
        {
            _dispatcher = dispatcher;
        }

        [Fact]
        public void FileExit_StopsTheDispatcherThatStartedTheMaster()
        {
            // The master's routes and the dispatcher's commands answer on its web address; its client socket is localPORT.
            Assert.Contains("Servers", _dispatcher.Http.GetStringAsync(_dispatcher.BaseUri + "master/admin?getremoteserverlist").Result);
            var port = (int)JObject.Parse(_dispatcher.Admin("getconfig"))["localPORT"];
            Func<bool> listening = () =>
            {
                try
                {
                    using (var client = new System.Net.Sockets.TcpClient()) client.Connect("127.0.0.1", port);
                    return true;
                }
                catch (System.Net.Sockets.SocketException)
                {
                    return false;
                }
            };
            Assert.True(listening());

            // The harness chooses Exit through the window's message loop.
            _dispatcher.Process.StandardInput.WriteLine("exit");
            var deadline = DateTime.Now.AddSeconds(30);
            while (listening() && DateTime.Now < deadline) Thread.Sleep(200);
            Assert.False(listening(), "File -> Exit did not stop the dispatcher");
        }
    }
}
