using System;
using System.Collections.Generic;
using System.Data.Common;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Http;
using System.Net.Http.Headers;
using System.Reflection;
using System.Text;
using Domain.Tests;
using ModuleCO.Tests;
using NancyModule = Nancy.NancyModule;
using Newtonsoft.Json.Linq;
using SolraDex.AlyCE.Services.Common;
using SolraDex.AlyCE.Services.Common.Params;
using SolraDex.FenriVia.OR_Ordini;
using Web.Tests;
using Wfo.Tests;
using Xunit;

namespace Services.Tests
{
    /// <summary>A Nancy module in an assembly without the licence metadata: the host must not load it.</summary>
    public class UnlicensedModule : NancyModule
    {
        public UnlicensedModule() : base("/unlicensed")
        {
            Get["/"] = _ => "loaded";
        }
    }

    /// <summary>
    /// SolnoVio.exe run from a folder that holds the web module SolraDex.FenriVia.OR_Ordini, with an
    /// environment whose database is the TDS fake: the module is loaded by the assembly rules, its v1
    /// routes are served, and each request opens an AlyCE session and runs the licence check.
    /// Behind that check, one listed route is followed in-process to its manager (RouteToManager).
    /// </summary>
    [Collection("Session")]
    public class HostTests : IDisposable
    {
        private const string Scope = "DITTA1";
        private static readonly object[] UserColumns = { "UserId:Int32", "IsAdmin:Int32", "Id:Int32", "Code", "Description", "LangCode" };

        private readonly FakeSqlServer _db = new FakeSqlServer();
        private readonly SolnoVioHost _host = new SolnoVioHost();

        static HostTests()
        {
            // As for the manager's tests: the module's metadata names its entities' and biz's assemblies
            // SolraDex.Alyante.Test and SolraDex.Alyante.Biz.Test, here both the web module.
            AppDomain.CurrentDomain.AssemblyResolve += (sender, args) =>
            {
                var name = new AssemblyName(args.Name).Name;
                return name == "SolraDex.Alyante.Test" || name == "SolraDex.Alyante.Biz.Test" ? typeof(OrdineManager).Assembly : null;
            };
            RouteToManager.Load("SolraDex.FenriVia.OR_Ordini");
        }

        public HostTests()
        {
            // An environment DITTA1 on the fake database and a user of the web API, mario, who works
            // in it as the application user mario of company 1.
            var master = Path.Combine(_host.Folder, "Authentication", "master");
            _host.PublishEnvironment(Scope, "Ditta 1", _db.ConnectionString);
            Append(master, "users.json", new JObject { ["id"] = 2, ["name"] = "mario", ["password_hash"] = "pw", ["enable_duo"] = false });
            Append(master, "userclaims.json",
                new JObject { ["id"] = 10, ["user_id"] = 2, ["env_id"] = 0, ["claim_id"] = 5, ["value"] = "user" },
                new JObject { ["id"] = 11, ["user_id"] = 2, ["env_id"] = 2, ["claim_id"] = 1, ["value"] = Scope },
                new JObject { ["id"] = 12, ["user_id"] = 2, ["env_id"] = 2, ["claim_id"] = 3, ["value"] = "mario" },
                new JObject { ["id"] = 13, ["user_id"] = 2, ["env_id"] = 2, ["claim_id"] = 4, ["value"] = "1" });

            _db.Answer("FW07_APPUSER", UserColumns, new object[] { 12, 1, 3, "ADM", "Amministratori", "it" });
            _host.Start();
        }

        private static void Append(string folder, string file, params JObject[] items)
        {
            var path = Path.Combine(folder, file);
            var list = JArray.Parse(File.ReadAllText(path));
            foreach (var item in items) list.Add(item);
            File.WriteAllText(path, list.ToString());
        }

        public void Dispose()
        {
            _host.Dispose();
            _db.Dispose();
        }

        private HttpResponseMessage Send(HttpMethod method, string path, string body = null)
        {
            var request = new HttpRequestMessage(method, _host.BaseUrl + path);
            request.Headers.Authorization = new AuthenticationHeaderValue("Basic", Convert.ToBase64String(Encoding.UTF8.GetBytes("mario:pw")));
            request.Headers.Add("Authorization-Scope", Scope);
            if (body != null) request.Content = new StringContent(body, Encoding.UTF8, "application/json");
            return _host.Client.SendAsync(request).Result;
        }

        [Fact]
        public void Licensed_module_serves_its_v1_routes_and_unlicensed_assemblies_stay_out()
        {
            var document = JObject.Parse(_host.Send(HttpMethod.Get, "/api/api-docs").Text());
            var paths = (JObject)document["paths"];

            Assert.NotNull(paths["/v1/{ambiente}/{verticale?}/Ordine/{id}"]["get"]);
            Assert.NotNull(paths["/v1/{ambiente}/{verticale?}/Ordine/{id}"]["put"]);
            Assert.NotNull(paths["/v1/{ambiente}/{verticale?}/Ordine/{id}"]["delete"]);
            Assert.NotNull(paths["/v1/{ambiente}/{verticale?}/Ordine"]["post"]);
            Assert.NotNull(paths["/v1/{ambiente}/{verticale?}/Ordine{._op=search?}"]["post"]);
            Assert.NotNull(paths["/v1/{ambiente}/{verticale?}/Ordine{._op=validate?}"]["post"]);
            // The framework's own controllers come with it.
            Assert.NotNull(paths["/v1/{ambiente}/lookup"]);
            Assert.DoesNotContain(paths.Properties(), p => p.Name.StartsWith("/unlicensed", StringComparison.Ordinal));
            Assert.Equal(HttpStatusCode.NotFound, _host.Send(HttpMethod.Get, "/api/unlicensed").StatusCode);

            // Behind the licence check, the order's route reaches the orders' manager, which reads the order of the route.
            TestSession.Open();
            try
            {
                FakeDatabase.Answer("ORD_TESTATA", new object[] { "Numero:Decimal", "Cliente", "Totale:Decimal" }, new object[] { 7m, "ROSSI", 12.5m });
                IDictionary<string, string> parameters;
                var manager = RouteToManager.Follow(new OrdineController(), "GET", "/v1/{ambiente}/{verticale?}/Ordine/{id}",
                    "/v1/" + Scope + "/Ordine/7", RequestContext.GetById, out parameters);

                Assert.Equal("ROSSI", Assert.IsType<OrdineDTO>(manager.GetById(new GetByIdParams("7", parameters)).DTO).Cliente);
                Assert.Contains(FakeDatabase.CommandsOn("ORD_TESTATA").Single().Parameters.Cast<DbParameter>(), p => 7m.Equals(p.Value));
            }
            finally
            {
                TestSession.Close();
            }
        }

        [Fact]
        public void Without_a_valid_licence_every_request_of_the_module_is_refused_with_403()
        {
            // A licence row whose activation key does not verify.
            _db.Answer("FW63_LICENZE", new object[] { "R0:Int32", "R1", "R2", "R3:DateTime" },
                new object[] { 0, "0000000001", "NON-VALIDA", new DateTime(2020, 1, 1) },
                new object[] { 1, "01234567890", null, null },
                new object[] { 2, "RSSMRA80A01H501U", null, null });

            var getById = Send(HttpMethod.Get, "/api/v1/" + Scope + "/Ordine/7");
            Assert.Equal(HttpStatusCode.Forbidden, getById.StatusCode);
            Assert.Equal("invalid license", getById.Text());
            var search = Send(HttpMethod.Post, "/api/v1/" + Scope + "/Ordine?_op=search", "{\"items\":[]}");
            Assert.Equal(HttpStatusCode.Forbidden, search.StatusCode);

            // The session was opened for the claims' user, then the licence 5070 was read.
            Assert.Contains(_db.Executed("FW07_APPUSER"), s => "mario".Equals(s["userName"]));
            Assert.All(_db.Executed("FW63_LICENZE"), s => Assert.Equal(5070L, Convert.ToInt64(s["pCodLicenza"])));
        }

        [Fact]
        public void A_user_named_in_the_query_does_not_replace_the_claims_user()
        {
            _db.Answer("FW63_LICENZE", new object[] { "R0:Int32", "R1", "R2", "R3:DateTime" },
                new object[] { 0, "0000000001", "NON-VALIDA", new DateTime(2020, 1, 1) });

            Send(HttpMethod.Get, "/api/v1/" + Scope + "/Ordine/7?utente=anna");

            Assert.Contains(_db.Executed("FW07_APPUSER"), s => "mario".Equals(s["userName"]));
            Assert.DoesNotContain(_db.Executed("FW07_APPUSER"), s => "anna".Equals(s["userName"]));
        }

        [Fact]
        public void Requests_without_credentials_or_for_an_unknown_resource_are_refused()
        {
            Assert.Equal(HttpStatusCode.Unauthorized, _host.Send(HttpMethod.Get, "/api/v1/" + Scope + "/Ordine/7").StatusCode);
            Assert.Equal(HttpStatusCode.NotFound, Send(HttpMethod.Get, "/api/v1/" + Scope + "/Fattura/7").StatusCode);
        }
    }
}
