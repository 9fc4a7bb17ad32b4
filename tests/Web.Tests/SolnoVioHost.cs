using System;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Http;
using System.Net.Http.Headers;
using System.Net.Sockets;
using System.Text;
using System.Threading;
using SolraDex.AlyCE.IO.Environments;

namespace Web.Tests
{
    /// <summary>
    /// Runs SolnoVio.exe (console mode, 127.0.0.1 and a free port) from its own copy of the program
    /// folder, so that each host starts from the shipped auth data and settings.
    /// </summary>
    public sealed class SolnoVioHost : IDisposable
    {
        private Process _process;
        private readonly StringBuilder _output = new StringBuilder();

        public SolnoVioHost()
        {
            Folder = Path.Combine(Path.GetTempPath(), "solnovio-" + Guid.NewGuid().ToString("n"));
            var source = AppDomain.CurrentDomain.BaseDirectory;
            foreach (var file in Directory.GetFiles(source, "*", SearchOption.AllDirectories))
            {
                var target = Path.Combine(Folder, file.Substring(source.Length).TrimStart(Path.DirectorySeparatorChar));
                Directory.CreateDirectory(Path.GetDirectoryName(target));
                File.Copy(file, target);
            }
            Port = FreePort();
            Client = new HttpClient { Timeout = TimeSpan.FromSeconds(20) };
        }

        public string Folder { get; private set; }
        public int Port { get; private set; }
        public HttpClient Client { get; private set; }

        public string BaseUrl
        {
            get { return "http://127.0.0.1:" + Port; }
        }

        public string Output
        {
            get { lock (_output) return _output.ToString(); }
        }

        private static int FreePort()
        {
            var listener = new TcpListener(IPAddress.Loopback, 0);
            listener.Start();
            var port = ((IPEndPoint)listener.LocalEndpoint).Port;
            listener.Stop();
            return port;
        }

        public SolnoVioHost Start()
        {
            return Start("--asconsole -s 127.0.0.1 -p " + Port);
        }

        /// <summary>Starts the program with these arguments and waits until it answers on the port.</summary>
        public SolnoVioHost Start(string arguments, int? port = null)
        {
            if (port.HasValue) Port = port.Value;
            var windows = Environment.OSVersion.Platform == PlatformID.Win32NT;
            var info = new ProcessStartInfo
            {
                FileName = windows ? Path.Combine(Folder, "SolnoVio.exe") : "mono",
                Arguments = windows ? arguments : "SolnoVio.exe " + arguments,
                WorkingDirectory = Folder,
                UseShellExecute = false,
                RedirectStandardInput = true,
                RedirectStandardOutput = true,
                RedirectStandardError = true
            };
            _process = Process.Start(info);
            _process.OutputDataReceived += (s, e) => { lock (_output) _output.AppendLine(e.Data); };
            _process.ErrorDataReceived += (s, e) => { lock (_output) _output.AppendLine(e.Data); };
            _process.BeginOutputReadLine();
            _process.BeginErrorReadLine();

            var deadline = DateTime.UtcNow.AddSeconds(60);
            while (DateTime.UtcNow < deadline)
            {
                if (_process.HasExited) throw new InvalidOperationException("SolnoVio exited: " + Output);
                if (Output.Contains("failed to start")) throw new InvalidOperationException(Output);
                try
                {
                    using (var probe = new TcpClient())
                    {
                        if (probe.ConnectAsync(IPAddress.Loopback, Port).Wait(500) && probe.Connected) return this;
                    }
                }
                catch (Exception)
                {
                }
                Thread.Sleep(200);
            }
            throw new TimeoutException("SolnoVio did not answer: " + Output);
        }

        /// <summary>Presses Enter in the console, as an operator stops it, and waits for the exit.</summary>
        public void Stop()
        {
            if (_process == null) return;
            try
            {
                if (!_process.HasExited)
                {
                    _process.StandardInput.WriteLine();
                    _process.StandardInput.Flush();
                    if (!_process.WaitForExit(15000)) _process.Kill();
                }
            }
            catch (InvalidOperationException)
            {
            }
            _process.Dispose();
            _process = null;
        }

        /// <summary>
        /// Publishes an environment into the host's environments.ini through the IO.Environments
        /// repository, as the configurator does; returns its id (the first one gets 2).
        /// </summary>
        public int PublishEnvironment(string scope, string description, string connectionString)
        {
            var model = new EnvironmentModel { Scope = scope, Description = description, ConnectionString = connectionString };
            var repository = new EnvironmentFactory().CreateRepository(Path.Combine(Folder, EnvironmentFactory.EnvironmentsFileName));
            if (!repository.Publish(model)) throw new InvalidOperationException("environment " + scope + " not published");
            return model.Id;
        }

        public HttpResponseMessage Send(HttpMethod method, string path, string user = null, string password = null,
            string bearer = null, params string[] form)
        {
            var request = new HttpRequestMessage(method, BaseUrl + path);
            if (user != null)
                request.Headers.Authorization = new AuthenticationHeaderValue("Basic", Convert.ToBase64String(Encoding.UTF8.GetBytes(user + ":" + password)));
            if (bearer != null)
                request.Headers.Authorization = new AuthenticationHeaderValue("Bearer", bearer);
            if (form.Length > 0)
                request.Content = new FormUrlEncodedContent(Enumerable.Range(0, form.Length / 2)
                    .Select(i => new System.Collections.Generic.KeyValuePair<string, string>(form[2 * i], form[2 * i + 1])));
            return Client.SendAsync(request).Result;
        }

        public HttpResponseMessage AsAdmin(HttpMethod method, string path, params string[] form)
        {
            return Send(method, path, "webapiadmin", "webapiadmin", null, form);
        }

        public void Dispose()
        {
            Stop();
            Client.Dispose();
            try
            {
                Directory.Delete(Folder, true);
            }
            catch (IOException)
            {
            }
        }
    }

    public static class ResponseExtensions
    {
        public static string Text(this HttpResponseMessage response)
        {
            return response.Content.ReadAsStringAsync().Result;
        }
    }
}
