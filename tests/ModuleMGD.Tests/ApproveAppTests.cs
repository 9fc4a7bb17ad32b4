using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Reflection;
using System.Threading.Tasks;
using ModuleCO.Tests;
using Newtonsoft.Json.Linq;
using SolraDex.AlyCE.Services.Common.Exceptions;
using SolraDex.AlyCE.Services.Common.Params;
using SolraDex.FenriVia.MG_Documenti.Managers;
using SolraDex.FenriVia.MG_Documenti.Managers.Custom;
using WebApi.Shared;
using Xunit;

namespace ModuleMGD.Tests
{
    /// <summary>
    /// The services of the approval app (APProvo): its licence check (module 4331, which refuses
    /// here) and the notification of a new document to its users, posted to the notification
    /// server of the app's settings (an HttpListener on 127.0.0.1 here).
    /// </summary>
    [Collection("Session")]
    public class ApproveAppTests : IDisposable
    {
        private readonly CoSession _session = MgdSession.Documenti();

        public void Dispose()
        {
            _session.Dispose();
        }

        /// <summary>The users of the web API that stand for the application users, in the environment.</summary>
        private sealed class Users : IStorageProvider
        {
            public IList<string> GetWebApiUsers(string[] alyanteUsers, string scope)
            {
                return alyanteUsers.Select(u => scope + "/" + u.ToLowerInvariant()).ToList();
            }
        }

        [Fact]
        public void CheckLicense_WithoutAnAPProvoLicence_IsForbidden()
        {
            // No licence row: only the reseller's and the customer's.
            FakeSql.Answer("FW63_LICENZE", new object[] { "R0:Int32", "R1", "R2", "R3:DateTime" },
                new object[] { 1, "01234567890", null, null },
                new object[] { 2, "RSSMRA80A01H501U", null, null });
            var manager = new ApproveManager();
            var check = typeof(ApproveManager).GetMethod("CheckLicense", BindingFlags.Instance | BindingFlags.NonPublic);

            var error = Assert.Throws<TargetInvocationException>(() => check.Invoke(manager, null));

            Assert.IsType<ForbiddenException>(error.InnerException);
            // The module's code, then its start code.
            Assert.Equal(new[] { 4331L, 3831L }, FakeSql.CommandsOn("FW63_LICENZE").Select(c => Convert.ToInt64(c.Parameter("pCodLicenza"))));
        }

        [Fact]
        public void NewDocNotify_PostsTheDocumentToTheUsersOfTheApp()
        {
            var port = FreePort();
            var url = "http://127.0.0.1:" + port + "/notify/";
            FakeSql.Answer("FW7A_APPS", new object[] { "FW7B_URL", "FW7B_INDREQUESTTYPE:Byte", "FW7D_ID_FW8H:Int32" }, new object[] { url, (byte)1, 5 });
            FakeSql.Answer("FW95_SETTINGS", new object[] { "FW95_CODICE", "FW95_VALORE" }, new object[] { "FW_WEBAPI_URL", "INST-42" });
            var source = new JObject { ["Title"] = "Nuova RdA", ["Message"] = "Da approvare", ["NumReg"] = "1001", ["CompanyCode"] = "1", ["AlyanteUsers"] = new JArray("ANNA", "LUCA") };

            using (var listener = new HttpListener())
            {
                listener.Prefixes.Add(url);
                listener.Start();
                var received = Task.Run(() =>
                {
                    var context = listener.GetContext();
                    string body;
                    using (var reader = new StreamReader(context.Request.InputStream)) body = reader.ReadToEnd();
                    var headers = context.Request.Headers["username"] + ":" + context.Request.Headers["password"];
                    context.Response.StatusCode = 200;
                    context.Response.Close();
                    return Tuple.Create(context.Request.HttpMethod, headers, body);
                });

                var result = new ApproveNewdocNotifyManager().Notify(new NotifyParams(new Dictionary<string, string>())
                {
                    Environment = "DITTA1",
                    StorageProvider = new Users(),
                    SourceBody = source.ToString()
                });

                Assert.True(received.Wait(TimeSpan.FromSeconds(20)));
                Assert.Equal(HttpStatusCode.OK, result.StatusCode);
                Assert.Equal("POST", received.Result.Item1);
                // The account of the installation's settings.
                Assert.Equal("rda-notify:rda-2026", received.Result.Item2);
                var body = JObject.Parse(received.Result.Item3);
                Assert.Equal("TS.AppRdA", (string)body["CodiceApplicazione"]);
                Assert.Equal("INST-42", (string)body["CodiceInstallazione"]);
                Assert.Equal("DITTA1/anna;DITTA1/luca", (string)body["UtentiDestinatari"]);
                Assert.Equal("Nuova RdA", (string)body["Titolo"]);
                var payload = JObject.Parse((string)body["Payload"]);
                Assert.Equal("1001", (string)payload["numreg"]);
                Assert.Equal("DITTA1", (string)payload["scope"]);
            }
            Assert.Equal("Approve", FakeSql.CommandsOn("FW7A_APPS").Single().Parameter("AppName"));
        }

        [Fact]
        public void NewDocNotify_WithoutUsers_IsABadRequest()
        {
            FakeSql.Answer("FW7A_APPS", new object[] { "FW7B_URL", "FW7B_INDREQUESTTYPE:Byte", "FW7D_ID_FW8H:Int32" }, new object[] { "http://127.0.0.1:9/", (byte)1, 5 });
            var source = new JObject { ["Title"] = "Nuova RdA", ["NumReg"] = "1001", ["AlyanteUsers"] = new JArray() };

            Assert.Throws<BadRequestException>(() => new ApproveNewdocNotifyManager().Notify(new NotifyParams(new Dictionary<string, string>())
            {
                Environment = "DITTA1",
                StorageProvider = new Users(),
                SourceBody = source.ToString()
            }));
        }

        private static int FreePort()
        {
            var socket = new TcpListener(IPAddress.Loopback, 0);
            socket.Start();
            var port = ((IPEndPoint)socket.LocalEndpoint).Port;
            socket.Stop();
            return port;
        }
    }
}
