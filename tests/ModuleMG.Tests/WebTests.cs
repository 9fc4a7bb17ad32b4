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
using SolraDex.FenriVia.MG_WMSConnector.Controllers;
using SolraDex.FenriVia.MG_WMSConnector.DTO;
using Web.Tests;
using Wfo.Tests;
using Xunit;

namespace ModuleMG.Tests
{
    /// <summary>
    /// SolnoVio.exe run from a folder that holds the MG web modules (SolraDex.FenriVia.MG_TabelleModulo
    /// and SolraDex.FenriVia.MG_WMSConnector, with the CO modules their DTOs map through): the host
    /// loads their controllers by the assembly rules and serves their v1 routes; every request opens
    /// an AlyCE session on the environment's database (the TDS fake) and runs the licence check,
    /// which refuses here.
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
            RouteToManager.Load("SolraDex.FenriVia.MG_TabelleModulo", "SolraDex.FenriVia.MG_WMSConnector");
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
        public void SolnoVio_ServesTheMgResourcesUnderV1()
        {
            var document = JObject.Parse(_host.Send(HttpMethod.Get, "/api/api-docs").Text());
            var paths = (JObject)document["paths"];

            foreach (var resource in new[] { "Articolo", "Cliente", "Fornitore", "ClienteFornitoreMG", "CliForClassificazioniMG", "MarcaMG", "MacroAreaMG",
                "SpesaVariaMG", "ParametroMovimentazioneLottoMG", "CodiceListinoPiuArticoliMG", "DepositoMG", "WMSCompanyConfigMG", "WMSStorageConfigMG" })
            {
                Assert.True(paths["/v1/{ambiente}/{verticale?}/" + resource + "/{id}"]?["get"] != null, resource);
                Assert.True(paths["/v1/{ambiente}/{verticale?}/" + resource + "{._op=search?}"]?["post"] != null, resource);
            }
            // Customers and suppliers are written too; brands are read-only.
            Assert.NotNull(paths["/v1/{ambiente}/{verticale?}/Cliente"]["post"]);
            Assert.NotNull(paths["/v1/{ambiente}/{verticale?}/Cliente/{id}"]["put"]);
            Assert.Null(paths["/v1/{ambiente}/{verticale?}/MarcaMG"]);
            // The stock and price recalculations and the import of the WMS movements.
            Assert.NotNull(paths["/v1/{ambiente}/{verticale?}/GiacenzaMG/{._op=ricalcologiacenza?}"]["post"]);
            Assert.NotNull(paths["/v1/{ambiente}/{verticale?}/RicalcoloPrezziMG/{._op=ricalcoloprezzi?}"]["post"]);
            Assert.NotNull(paths["/v1/{ambiente}/{verticale?}/WMSOperationsImport/import"]["post"]);

            // Behind the licence check, the route of a company's WMS settings reaches their manager, which reads
            // them by the id of the route.
            using (new CoSession()
                .Biz("WMSCompanyConfigMGBiz", "WMSCompanyConfigMG", "MG_WMSConnector")
                .Entity("WMSCompanyConfigMG", "WMSCompanyConfigMGBiz", "WM00_CONFIG", "*Id:System.Int32:WM00_ID",
                    "DittaCg18:System.Decimal:WM00_DITTA_CG18", "Wabaseurl:System.String:WM00_WABASEURL")
                .Open())
            {
                FakeSql.Answer("WM00_CONFIG", new object[] { "Id:Int32", "DittaCg18:Decimal", "Wabaseurl" }, new object[] { 4, 1m, "http://127.0.0.1:9300/" });
                IDictionary<string, string> parameters;
                var manager = RouteToManager.Follow(new WMSCompanyConfigMGController(), "GET", "/v1/{ambiente}/{verticale?}/WMSCompanyConfigMG/{id}",
                    "/v1/" + Scope + "/WMSCompanyConfigMG/4", RequestContext.GetById, out parameters);

                var dto = Assert.IsType<WMSCompanyConfigMGDTO>(manager.GetById(new GetByIdParams("4", parameters)).DTO);
                Assert.Equal("http://127.0.0.1:9300/", dto.Wabaseurl);
                Assert.Equal(new object[] { 4 }, FakeSql.CommandsOn("FROM [WM00_CONFIG]").Single().Parameters.Cast<SqlParameter>().Select(p => p.Value));
            }
        }

        [Fact]
        public void WithoutAValidLicence_TheMgResourcesAnswer403()
        {
            // A licence row whose activation key does not verify.
            _db.Answer("FW63_LICENZE", new object[] { "R0:Int32", "R1", "R2", "R3:DateTime" },
                new object[] { 0, "0000000001", "NON-VALIDA", new DateTime(2020, 1, 1) },
                new object[] { 1, "01234567890", null, null },
                new object[] { 2, "RSSMRA80A01H501U", null, null });

            var cliente = Send(HttpMethod.Get, "/api/v1/" + Scope + "/Cliente/57");
            Assert.Equal(HttpStatusCode.Forbidden, cliente.StatusCode);
            Assert.Equal("invalid license", cliente.Text());
            Assert.Equal(HttpStatusCode.Forbidden, Send(HttpMethod.Post, "/api/v1/" + Scope + "/RicalcoloPrezziMG/?_op=ricalcoloprezzi", "{}").StatusCode);
            Assert.Equal(HttpStatusCode.Forbidden, Send(HttpMethod.Post, "/api/v1/" + Scope + "/WMSOperationsImport/import", "{\"WhMovMasterList\":[]}").StatusCode);

            // The session was opened for the claims' user, then the licence 5070 was read.
            Assert.Contains(_db.Executed("FW07_APPUSER"), st => "mario".Equals(Parameter(st, "userName")));
            Assert.Equal(5070L, Convert.ToInt64(Parameter(_db.Executed("FW63_LICENZE").First(), "pCodLicenza")));
        }

        private static object Parameter(FakeSqlServer.Statement statement, string name)
        {
            return statement.Parameters.Where(p => p.Key.TrimStart('@') == name).Select(p => p.Value).Single();
        }
    }
}
