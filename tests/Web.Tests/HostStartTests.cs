using System.IO;
using System.Linq;
using System.Net;
using System.Net.Http;
using Newtonsoft.Json.Linq;
using SolnoVio;
using Xunit;

namespace Web.Tests
{
    public class HostStartTests
    {
        [Fact]
        public void Program_started_with_ip_and_port_serves_the_home_route()
        {
            using (var host = new SolnoVioHost().Start())
            {
                var response = host.Send(HttpMethod.Get, "/api/nancy/");

                Assert.Equal(HttpStatusCode.OK, response.StatusCode);
                Assert.Equal("GET " + host.BaseUrl + "/api/nancy/", response.Text());
            }
        }

        [Fact]
        public void Service_stopped_before_its_program_ran_stops_without_an_error()
        {
            var type = typeof(WebApiCommandParameters).Assembly.GetType("SolnoVio.WebApiService");
            using (var service = (System.IDisposable)System.Activator.CreateInstance(type, true))
                type.GetMethod("OnStop", System.Reflection.BindingFlags.Instance | System.Reflection.BindingFlags.NonPublic).Invoke(service, null);
        }

        [Fact]
        public void Config_file_switch_saves_the_parameters_and_overwritecfg_replaces_them()
        {
            using (var host = new SolnoVioHost())
            {
                host.Start("--asconsole -f host.json -s 127.0.0.1 -p " + host.Port);
                host.Stop();
                var saved = JObject.Parse(File.ReadAllText(Path.Combine(host.Folder, "host.json")));
                Assert.Equal("127.0.0.1", (string)saved["ServerIp"]);
                Assert.Equal(host.Port, (int)saved["ServerPort"]);
                Assert.Null(saved["FileCfg"]);

                var otherPort = host.Port + 1;
                host.Start("--asconsole -f host.json -s 127.0.0.1 -p " + otherPort + " --overwritecfg", otherPort);
                Assert.Equal(otherPort, (int)JObject.Parse(File.ReadAllText(Path.Combine(host.Folder, "host.json")))["ServerPort"]);
                host.Stop();

                // A later start reads the address from the file and keeps the other switches.
                host.Start("--asconsole -f host.json", otherPort);
                Assert.Equal(HttpStatusCode.OK, host.Send(HttpMethod.Get, "/api/nancy/").StatusCode);
            }
        }

        [Fact]
        public void Cors_setting_answers_preflights_of_the_listed_origins_only()
        {
            using (var host = new SolnoVioHost())
            {
                var ini = Path.Combine(host.Folder, "SolnoVio.ini.test");
                var settings = JObject.Parse(File.ReadAllText(ini));
                settings["enableCORS"] = true;
                settings["CorsDomains"] = "http://a.example http://b.example";
                File.WriteAllText(ini, settings.ToString());
                host.Start();

                var preflight = new HttpRequestMessage(HttpMethod.Options, host.BaseUrl + "/api/auth/users");
                preflight.Headers.Add("Origin", "http://b.example");
                preflight.Headers.Add("Access-Control-Request-Method", "PUT");
                var allowed = host.Client.SendAsync(preflight).Result;
                Assert.Equal(HttpStatusCode.OK, allowed.StatusCode);
                Assert.Equal("http://b.example", allowed.Headers.GetValues("Access-Control-Allow-Origin").Single());
                Assert.Equal("true", allowed.Headers.GetValues("Access-Control-Allow-Credentials").Single());

                var other = new HttpRequestMessage(HttpMethod.Get, host.BaseUrl + "/api/nancy/");
                other.Headers.Add("Origin", "http://c.example");
                Assert.False(host.Client.SendAsync(other).Result.Headers.Contains("Access-Control-Allow-Origin"));
            }
        }

        [Fact]
        public void Program_starts_on_an_auth_store_with_no_user_claims_yet()
        {
            using (var host = new SolnoVioHost())
            {
                File.WriteAllText(Path.Combine(host.Folder, "Authentication", "master", "userclaims.json"), "[]");
                host.Start();

                Assert.Equal(HttpStatusCode.OK, host.Send(HttpMethod.Get, "/api/nancy/authenticated", "webapiadmin", "webapiadmin").StatusCode);
            }
        }

        [Fact]
        public void Wrong_switch_ends_the_program_with_minus_one()
        {
            using (var host = new SolnoVioHost())
            {
                var info = new System.Diagnostics.ProcessStartInfo("mono", "SolnoVio.exe --nosuchswitch")
                {
                    WorkingDirectory = host.Folder,
                    UseShellExecute = false,
                    RedirectStandardError = true,
                    RedirectStandardOutput = true
                };
                using (var process = System.Diagnostics.Process.Start(info))
                {
                    var help = process.StandardError.ReadToEnd();
                    Assert.True(process.WaitForExit(30000));
                    Assert.Equal(-1, (sbyte)process.ExitCode);
                    Assert.Contains("[-s server ip]", help);
                }
            }
        }
    }
}
