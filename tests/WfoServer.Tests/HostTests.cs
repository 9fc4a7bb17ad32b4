using System;
using System.Collections.Generic;
using System.Linq;
using System.Net;
using System.Net.Http;
using System.Text;
using System.Threading;
using Web.Tests;
using Wfo.Tests;
using Xunit;

namespace WfoServer.Tests
{
    /// <summary>
    /// SolnoVio.exe run from a folder that holds the WFO modules (controllers, handlers, converters
    /// and managers): its WFO bootstrapper serves the /wfo routes to the callers of a WFO token; each
    /// route reaches its handler, which opens an AlyCE session on the token's database (the TDS fake)
    /// for the user of the request and runs the licence check, which refuses here.
    /// </summary>
    public class HostTests : IDisposable
    {
        private static readonly object[] UserColumns = { "UserId:Int32", "IsAdmin:Int32", "Id:Int32", "Code", "Description", "LangCode" };

        private readonly FakeSqlServer _db = new FakeSqlServer();
        private readonly SolnoVioHost _host = new SolnoVioHost();
        private readonly string _token = Guid.NewGuid().ToString();

        public HostTests()
        {
            // The application user named by the request, the session's user row and a licence
            // whose activation key does not verify.
            _db.Answer("FROM FW07_APPUSER WHERE FW07_USERNAME", new object[] { "FW07_USERNAME" }, new object[] { "mario" });
            _db.Answer("[FW07_APPUSER]", UserColumns, new object[] { 12, 1, 3, "ADM", "Amministratori", "it" });
            _db.Answer("FW63_LICENZE", new object[] { "R0:Int32", "R1", "R2", "R3:DateTime" },
                new object[] { 0, "0000000001", "NON-VALIDA", new DateTime(2020, 1, 1) },
                new object[] { 1, "01234567890", null, null },
                new object[] { 2, "RSSMRA80A01H501U", null, null });
            _host.Start();
            // The WFO side registers its token with the subscription and the tenant's database.
            var registered = _host.Send(HttpMethod.Put, "/wfo/auth/" + _token, null, null, null, "idSottoscrizione", "42", "connectionstring", _db.ConnectionString);
            Assert.Equal(HttpStatusCode.OK, registered.StatusCode);
        }

        public void Dispose()
        {
            _host.Dispose();
            _db.Dispose();
        }

        private HttpResponseMessage Send(HttpMethod method, string path, bool withToken, params string[] form)
        {
            var request = new HttpRequestMessage(method, _host.BaseUrl + path);
            if (withToken) request.Headers.Add("wfo-token", _token);
            if (form.Length > 0)
                request.Content = new FormUrlEncodedContent(Enumerable.Range(0, form.Length / 2)
                    .Select(i => new KeyValuePair<string, string>(form[2 * i], form[2 * i + 1])));
            return _host.Client.SendAsync(request).Result;
        }

        private static object Parameter(FakeSqlServer.Statement statement, string name)
        {
            return statement.Parameters.Where(p => p.Key.TrimStart('@') == name).Select(p => p.Value).Single();
        }

        [Fact]
        public void SolnoVio_ServesTheWfoRoutes_ThroughTheirHandlers()
        {
            const string query = "?utente=mario&aziendaId=1";
            var key = "{\"ArticoloMG_DittaCg18\":1,\"ArticoloMG_CodArt\":\"A1\"}";
            var routes = new[]
            {
                Send(HttpMethod.Get, "/wfo/federation/entities" + query, true),
                Send(HttpMethod.Get, "/wfo/federation/events" + query, true),
                Send(HttpMethod.Get, "/wfo/federation/services" + query, true),
                Send(HttpMethod.Get, "/wfo/federation/ArticoloWFO/ArticoloMG_CodArt/structure" + query, true),
                Send(HttpMethod.Get, "/wfo/action/7" + query, true),
                Send(HttpMethod.Delete, "/wfo/action/7" + query, true),
                Send(HttpMethod.Post, "/wfo/application_getEntity", true,
                    "utente", "mario", "aziendaId", "1", "tipoEntita", "ArticoloWFO", "chiaveEntita", key),
                Send(HttpMethod.Post, "/wfo/application_getEntityList", true,
                    "utente", "mario", "aziendaId", "1", "tipoEntita", "ArticoloWFO", "chiaveEntita", key,
                    "nomeAttributo", "ArticoloMG_Famiglia", "tipoAttributo", "FamigliaElenco"),
            };

            // Every handler opened the session and stopped at the licence check.
            foreach (var response in routes)
            {
                Assert.Equal(HttpStatusCode.BadRequest, response.StatusCode);
                Assert.Equal("license '5070' not valid", response.Text());
            }
            // The user named by the request, then the licence of the enterprise module.
            Assert.Equal(routes.Length, _db.Executed("FROM FW07_APPUSER WHERE FW07_USERNAME").Count(s => "mario".Equals(Parameter(s, "Username"))));
            Assert.Equal(5070L, Convert.ToInt64(Parameter(_db.Executed("FW63_LICENZE").First(), "pCodLicenza")));
        }

        [Fact]
        public void AnEventOfAManager_IsAcceptedAndHandledOnTheBus()
        {
            var key = "{\"ArticoloMG_Ditta\":1,\"ArticoloMG_CodiceArticoloMG\":\"A1\"}";

            var notified = Send(HttpMethod.Post, "/wfo/application_notify", true,
                "utente", "mario", "aziendaId", "1", "tipoEntita", "ArticoloWFO", "evento", "crea", "chiaveEntita", key);
            var unknown = Send(HttpMethod.Post, "/wfo/application_notify", true,
                "utente", "mario", "aziendaId", "1", "tipoEntita", "ArticoloWFO", "evento", "annulla", "chiaveEntita", key);

            Assert.Equal(HttpStatusCode.Accepted, notified.StatusCode);
            Assert.Equal("Valid", notified.Text());
            Assert.Equal(HttpStatusCode.BadRequest, unknown.StatusCode);
            // The bus's worker then handles the event: the session of the request's user, and the
            // licence check that stops it.
            var deadline = DateTime.UtcNow.AddSeconds(20);
            while (!_db.Executed("FW63_LICENZE").Any() && DateTime.UtcNow < deadline) Thread.Sleep(100);
            Assert.Single(_db.Executed("FROM FW07_APPUSER WHERE FW07_USERNAME"));
            Assert.Single(_db.Executed("FW63_LICENZE"));
        }

        [Fact]
        public void AServiceAction_IsAcceptedAndRunApart()
        {
            var accepted = Send(HttpMethod.Post, "/wfo/noentity/esegui/setstato", true,
                "utente", "mario", "aziendaId", "1", "evento", "esegui", "idstato", "3", "idflusso", "2", "guid", "7f0c");

            Assert.Equal(HttpStatusCode.Accepted, accepted.StatusCode);
            var deadline = DateTime.UtcNow.AddSeconds(20);
            while (!_db.Executed("FW63_LICENZE").Any() && DateTime.UtcNow < deadline) Thread.Sleep(100);
            Assert.Single(_db.Executed("FW63_LICENZE"));
            // The licence refused, so the state procedure never ran.
            Assert.Empty(_db.Executed("SPCO_SETFLUSSOSTATO"));
        }

        [Fact]
        public void WithoutAWfoToken_TheRoutesAnswer401()
        {
            Assert.Equal(HttpStatusCode.Unauthorized, Send(HttpMethod.Get, "/wfo/federation/entities", false).StatusCode);
            Assert.Equal(HttpStatusCode.Unauthorized, Send(HttpMethod.Post, "/wfo/application_notify", false, "tipoEntita", "ArticoloWFO").StatusCode);
            Assert.Empty(_db.Executed("FW07_APPUSER"));
        }

        [Fact]
        public void ARequestWithoutItsEntity_IsRefusedBeforeAnySession()
        {
            // The notification names no entity; the action's entity differs from the route's.
            Assert.Equal(HttpStatusCode.BadRequest, Send(HttpMethod.Post, "/wfo/application_notify", true, "evento", "crea").StatusCode);
            Assert.Equal(HttpStatusCode.BadRequest, Send(HttpMethod.Post, "/wfo/ArticoloWFO/esegui/setstato", true, "tipoEntita", "ClienteWFO").StatusCode);
            Assert.Empty(_db.Executed("FW07_APPUSER"));
        }
    }
}
