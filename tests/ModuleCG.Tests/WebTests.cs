using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Http;
using System.Net.Http.Headers;
using System.Text;
using ModuleCO.Tests;
using Newtonsoft.Json.Linq;
using SolraDex.AlyCE.Services.Common;
using SolraDex.AlyCE.Services.Common.Params;
using SolraDex.FenriVia.CG_TabelleModulo.Controllers;
using SolraDex.FenriVia.CG_TabelleModulo.DTO;
using Web.Tests;
using Wfo.Tests;
using Xunit;

namespace ModuleCG.Tests
{
    /// <summary>
    /// SolnoVio.exe run from a folder that holds the CG and LI web modules
    /// (SolraDex.FenriVia.CG_TabelleModulo and SolraDex.FenriVia.LI_TabelleModulo with their DTOs):
    /// the host loads their controllers by the assembly rules and serves their v1 routes; every
    /// request opens an AlyCE session on the environment's database (the TDS fake) and runs the
    /// licence check, which refuses here.
    /// Behind that check, one listed route is followed in-process to its manager (RouteToManager).
    /// </summary>
    [Collection("Session")]
    public class WebTests : IDisposable
    {
        private const string Scope = "DITTA1";
        private static readonly object[] UserColumns = { "UserId:Int32", "IsAdmin:Int32", "Id:Int32", "Code", "Description", "LangCode" };

        private readonly FakeSqlServer _db = new FakeSqlServer();
        private readonly SolnoVioHost _host = new SolnoVioHost();

        static WebTests()
        {
            RouteToManager.Load("SolraDex.FenriVia.CG_TabelleModulo", "SolraDex.FenriVia.LI_TabelleModulo");
        }

        public WebTests()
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
        public void SolnoVio_ServesTheCgAndLiResourcesUnderV1()
        {
            var document = JObject.Parse(_host.Send(HttpMethod.Get, "/api/api-docs").Text());
            var paths = (JObject)document["paths"];

            // Every operation of a resource: read, create, search, validate, update and delete.
            foreach (var resource in new[] { "ContoPdcCG", "GruppoPdcCG", "ListinoArticoloLI" })
            {
                var root = "/v1/{ambiente}/{verticale?}/" + resource;
                Assert.NotNull(paths[root + "/{id}"]?["get"]);
                Assert.NotNull(paths[root + "/{id}"]?["put"]);
                Assert.NotNull(paths[root + "/{id}"]?["delete"]);
                Assert.NotNull(paths[root]?["post"]);
                Assert.NotNull(paths[root + "{._op=search?}"]?["post"]);
                Assert.NotNull(paths[root + "{._op=validate?}"]?["post"]);
            }
            // The price list valid on a date.
            Assert.NotNull(paths["/v1/{ambiente}/{verticale?}/ListinoArticoloLI/{._op=searchlistino?}"]?["post"]);

            // Behind the licence check, the account's route reaches the accounts' manager, which reads the account
            // of the group that the route's query names.
            using (new CoSession()
                .Biz("ContoPdcCGBiz", "ContoPdcCG", "CG_TabelleModulo")
                .Entity("ContoPdcCG", "ContoPdcCGBiz", "CG24_TABPDC",
                    "*GruppoCg10:System.Decimal:CG24_GRUPPO_CG10", "*Conto:System.String:CG24_CONTO", "Descr:System.String:CG24_DESCR")
                .Open())
            {
                FakeSql.Answer("CG24_TABPDC", new object[] { "GruppoCg10:Decimal", "Conto", "Descr" }, new object[] { 2m, "0100000001", "CASSA (GRUPPO 2)" });
                IDictionary<string, string> parameters;
                var manager = RouteToManager.Follow(new ContoPdcCGController(), "GET", "/v1/{ambiente}/{verticale?}/ContoPdcCG/{id}",
                    "/v1/" + Scope + "/ContoPdcCG/0100000001?GruppoCg10=2", RequestContext.GetById, out parameters);

                Assert.Equal("CASSA (GRUPPO 2)", Assert.IsType<ContoPdcCGDTO>(manager.GetById(new GetByIdParams("0100000001", parameters)).DTO).Descr);
                var select = FakeSql.CommandsOn("FROM [CG24_TABPDC]").Single();
                Assert.Equal(new object[] { 2m, "0100000001" }, select.Parameters.Cast<SqlParameter>().Select(p => p.Value));
            }
        }

        [Fact]
        public void WithoutAValidLicence_TheCgAndLiResourcesAnswer403()
        {
            // A licence row whose activation key does not verify.
            _db.Answer("FW63_LICENZE", new object[] { "R0:Int32", "R1", "R2", "R3:DateTime" },
                new object[] { 0, "0000000001", "NON-VALIDA", new DateTime(2020, 1, 1) },
                new object[] { 1, "01234567890", null, null },
                new object[] { 2, "RSSMRA80A01H501U", null, null });

            var conto = Send(HttpMethod.Get, "/api/v1/" + Scope + "/ContoPdcCG/0400000123?GruppoCg10=1");
            Assert.Equal(HttpStatusCode.Forbidden, conto.StatusCode);
            Assert.Equal("invalid license", conto.Text());
            var gruppo = Send(HttpMethod.Post, "/api/v1/" + Scope + "/GruppoPdcCG?_op=search", "{\"Items\":[]}");
            Assert.Equal(HttpStatusCode.Forbidden, gruppo.StatusCode);
            var listino = Send(HttpMethod.Post, "/api/v1/" + Scope + "/ListinoArticoloLI?_op=searchlistino", "{\"DataRiferimento\":\"2026-03-15T00:00:00\"}");
            Assert.Equal(HttpStatusCode.Forbidden, listino.StatusCode);

            // The session was opened for the claims' user, then the licence 5070 was read.
            Assert.Contains(_db.Executed("FW07_APPUSER"), s => "mario".Equals(Parameter(s, "userName")));
            Assert.Equal(5070L, Convert.ToInt64(Parameter(_db.Executed("FW63_LICENZE").First(), "pCodLicenza")));
        }

        private static object Parameter(FakeSqlServer.Statement statement, string name)
        {
            return statement.Parameters.Where(p => p.Key.TrimStart('@') == name).Select(p => p.Value).Single();
        }
    }
}
