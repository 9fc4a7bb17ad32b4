using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using Newtonsoft.Json.Linq;
using SolraDex.FenriVia.WFO.Client;
using Xunit;

namespace Wfo.Tests
{
    public class WFOClientTests
    {
        private static Tuple<int, string> Wfo(FakeWfo.Request r)
        {
            switch (r.Path)
            {
                case "/auth/login": return Tuple.Create(200, "{\"token\":\"T1\"}");
                case "/ts/wfo_isSubscribe": return Tuple.Create(200, "[\"True\"]");
                case "/ts/wfo_subscribe": return Tuple.Create(200, "[\"43\"]");
                case "/wfo/federation/entities": return Tuple.Create(200, "<entita/>");
                case "/wfo/federation/events": return Tuple.Create(200, "<eventi/>");
                default: return Tuple.Create(200, r.Path.StartsWith("/wfo/auth/") || r.Path == "/api/nancy" ? "" : "[\"0\"]");
            }
        }

        private static WFOClient Client(FakeSqlServer db, FakeWfo wfo, List<string> messages = null)
        {
            BackWorkerTests.Services(db, wfo);
            var client = new WFOClient();
            if (messages != null) client.NewMessage += (text, isError) => messages.Add((isError ? "E:" : "") + text);
            Assert.True(client.Initialize(db.ConnectionString + ";Application Name=Alyante", 1, "mario"));
            return client;
        }

        [Fact]
        public void Publish_WhenSubscribed_LoadsEntitiesAndEventsIntoWfo()
        {
            using (var db = new FakeSqlServer())
            using (var wfo = new FakeWfo { Handler = Wfo })
            {
                var client = Client(db, wfo);

                Assert.True(client.Publish());

                Assert.Equal(0, client.StatusCode);
                var calls = wfo.Requests.Where(r => r.Path != "/auth/login").Select(r => r.Method + " " + r.Path).ToArray();
                Assert.Equal(new[] { "POST /ts/wfo_isSubscribe", "GET /wfo/federation/entities", "POST /ts/wfo_loadEntity", "GET /wfo/federation/events", "POST /ts/wfo_loadApplicationEvent" }, calls);
                var entities = wfo.Requests.Single(r => r.Path == "/wfo/federation/entities");
                Assert.Equal("svc-token", entities.Headers["wfo-token"]);
                Assert.Equal("mario", entities["utente"]);
                Assert.Equal("1", entities["aziendaId"]);
                var load = JObject.Parse(wfo.Requests.Single(r => r.Path == "/ts/wfo_loadEntity").Body);
                Assert.Equal("<![CDATA[<entita/>]]>", (string)load["xmlEntita"]);
                Assert.Equal(42, (int)load["idSottoscrizione"]);
                Assert.False((bool)load["aggiungiAttributi"]);
                Assert.Equal(7, (int)JObject.Parse(wfo.Requests.Single(r => r.Path == "/ts/wfo_isSubscribe").Body)["idProcedura"]);
            }
        }

        [Fact]
        public void Subscribe_RegistersTheTokenAndSavesTheSubscription()
        {
            using (var db = new FakeSqlServer())
            using (var wfo = new FakeWfo { Handler = Wfo })
            {
                var client = Client(db, wfo);

                Assert.True(client.Subscribe());

                var token = (string)JObject.Parse(wfo.Requests.Single(r => r.Path == "/ts/wfo_subscribe").Body)["wfo_token"];
                var auth = wfo.Requests.Single(r => r.Method == "PUT");
                Assert.Equal("/wfo/auth/" + token, auth.Path);
                Assert.Equal("43", auth["idSottoscrizione"]);
                Assert.DoesNotContain("Application Name", auth["connectionstring"]);
                Assert.Contains("Initial Catalog=DITTA1", auth["connectionstring"]);
                var saved = db.Executed("UPDATE FW90_TPSERVICES").Single();
                Assert.Equal(43, saved["idSubscription"]);
                Assert.Equal(new SolraDex.Alyante.Security.PasswordStorage().XOREncrypt(token), saved["token"]);
            }
        }

        [Fact]
        public void Subscribe_RefusedByWfo_ReportsTheErrorAndSavesNothing()
        {
            using (var db = new FakeSqlServer())
            using (var wfo = new FakeWfo { Handler = r => r.Path == "/ts/wfo_subscribe" ? Tuple.Create(200, "[\"-1\",\"quota\"]") : Wfo(r) })
            {
                var messages = new List<string>();
                var client = Client(db, wfo, messages);

                Assert.False(client.Subscribe());

                Assert.Equal(-1, client.StatusCode);
                Assert.Equal("Errore in Subscribe: ErrorSubscribe: quota", client.ErrorDescription);
                Assert.Equal(new[] { "E:Errore in Subscribe: ErrorSubscribe: quota" }, messages);
                Assert.Empty(db.Executed("UPDATE FW90_TPSERVICES"));
                Assert.DoesNotContain(wfo.Requests, r => r.Method == "PUT");
            }
        }

        [Fact]
        public void Unsubscribe_ReleasesTheSubscriptionOnBothSides()
        {
            using (var db = new FakeSqlServer())
            using (var wfo = new FakeWfo { Handler = Wfo })
            {
                var client = Client(db, wfo);

                Assert.True(client.Unsubscribe());

                Assert.Equal(7, (int)JObject.Parse(wfo.Requests.Single(r => r.Path == "/ts/wfo_unsubscribe").Body)["idProcedura"]);
                Assert.Contains("FW90_PWDAUTH = NULL", db.Executed("UPDATE FW90_TPSERVICES").Single().Sql);
            }
        }

        [Fact]
        public void InstallaFlussi_UploadsTheChosenFlowsWithTheirMenuAndMarksThem()
        {
            using (var db = new FakeSqlServer())
            using (var wfo = new FakeWfo { Handler = Wfo })
            {
                var client = Client(db, wfo);
                db.Answer("FROM FW8K_FLUSSIWFO",
                    new object[] { "FW8K_ID:Int32", "FW8K_NOME", "FW8K_CODE", "FW8K_FLGPRS:Int32", "FW8K_STATE:Byte" },
                    new object[] { 3, "Approvazione RDA", "<definitions/>", 0, (byte)0 });
                client.AddFlussoFilterId(3);

                Assert.True(client.InstallaFlussi());

                Assert.Contains("FW8K_ID IN (3) AND (FW8K_UPLOAD_AT IS NULL", db.Executed("SELECT * FROM FW8K_FLUSSIWFO").Single().Sql);
                var files = JObject.Parse(wfo.Requests.Single(r => r.Path == "/ts/wfo_installaFlussi").Body)["files"];
                Assert.Equal("flusso_3.bpmn20.xml", (string)files[0]["name"]);
                Assert.Equal("<definitions/>", Encoding.UTF8.GetString(Convert.FromBase64String((string)files[0]["data"])));
                Assert.Equal("wfo_menu.xml", (string)files[1]["name"]);
                Assert.Contains("<item code=\"flussi_wfo.flusso_3\"><description>LT('Approvazione RDA')", Encoding.UTF8.GetString(Convert.FromBase64String((string)files[1]["data"])));
                Assert.Contains("SET FW8K_STATE = 1, FW8K_UPLOAD_AT = GETDATE() WHERE 1 = 1 AND FW8K_ID IN (3)", db.Executed("UPDATE FW8K_FLUSSIWFO").Single().Sql);
            }
        }

        [Fact]
        public void CheckSolnoVio_AsksTheHostOfTheWfoRoutes()
        {
            using (var db = new FakeSqlServer())
            using (var wfo = new FakeWfo { Handler = Wfo })
            {
                var client = Client(db, wfo);
                Assert.True(client.CheckSolnoVio());
                Assert.Equal("/api/nancy", wfo.Requests.Single().Path);

                wfo.Handler = r => Tuple.Create(503, "");
                Assert.False(client.CheckSolnoVio());
            }
        }

        [Fact]
        public void Initialize_WithoutTheDatabase_FailsWithAMessage()
        {
            var messages = new List<string>();
            var client = new WFOClient();
            client.NewMessage += (text, isError) => messages.Add(text);

            Assert.False(client.Initialize("Data Source=127.0.0.1,1;Initial Catalog=X;User ID=u;Password=p;Connect Timeout=2", 1, "mario"));

            Assert.Equal(-1, client.StatusCode);
            Assert.StartsWith("Errore Initialize: OpenConnection:", client.ErrorDescription);
            Assert.Single(messages);
        }
    }
}
