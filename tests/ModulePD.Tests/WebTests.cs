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
using SolraDex.FenriVia.PD_TabelleModulo.Controllers;
using SolraDex.FenriVia.PD_TabelleModulo.DTO;
using Web.Tests;
using Wfo.Tests;
using Xunit;

namespace ModulePD.Tests
{
    /// <summary>
    /// SolnoVio.exe run from a folder that holds the PD web modules (SolraDex.FenriVia.PD_TabelleModulo
    /// and SolraDex.FenriVia.PD_LorreLor with their DTOs): the host loads their controllers by the
    /// assembly rules and serves their v1 routes; every request opens an AlyCE session on the
    /// environment's database (the TDS fake) and runs the licence check, which refuses here.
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
            RouteToManager.Load("SolraDex.FenriVia.PD_TabelleModulo", "SolraDex.FenriVia.PD_LorreLor");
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
        public void SolnoVio_ServesThePdResourcesUnderV1()
        {
            var document = JObject.Parse(_host.Send(HttpMethod.Get, "/api/api-docs").Text());
            var paths = (JObject)document["paths"];

            // Projects, job orders and project types with the standard routes.
            foreach (var resource in new[] { "Progetto", "CommessaPD", "TipoProgettoPD" })
            {
                Assert.True(paths["/v1/{ambiente}/{verticale?}/" + resource + "/{id}"]?["get"] != null, resource);
                Assert.True(paths["/v1/{ambiente}/{verticale?}/" + resource]?["post"] != null, resource);
                Assert.True(paths["/v1/{ambiente}/{verticale?}/" + resource + "{._op=search?}"]?["post"] != null, resource);
            }
            // The node of a project, and the node route that it hands on to.
            Assert.NotNull(paths["/v1/{ambiente}/{verticale?}/ProgettoPD/{codProg}/Nodo/{id}"]?["get"]);
            Assert.NotNull(paths["/v1/{ambiente}/{verticale?}/Nodo/{id}"]?["get"]);
            // The MES views are searched only.
            foreach (var resource in new[] { "McItemPD", "McOperatorPD", "McMachinePD", "McBillMaterialPD", "McDepartmentPD" })
            {
                Assert.True(paths["/v1/{ambiente}/{verticale?}/" + resource + "{._op=search?}"]?["post"] != null, resource);
                Assert.Null(paths["/v1/{ambiente}/{verticale?}/" + resource + "/{id}"]);
            }

            // Behind the licence check, the job order's route reaches the job orders' manager, which reads the
            // order with the sub-order of the route's query.
            using (new PdSession()
                .Biz("CommessaPDBiz", "CommessaPD", "PD_TabelleModulo")
                .Entity("CommessaPD", "CommessaPDBiz", "PD25_COMMESSA",
                    "#DittaCg18:System.Decimal:PD25_DITTA_CG18", "*CodCommessa:System.String:PD25_CODCOMMESSA",
                    "*CodSotcomm:System.Decimal:PD25_CODSOTCOMM", "Descr:System.String:PD25_DESCR", "Pd25Guid:System.Guid:PD25_GUID")
                .Single("CommessaPD", "PubblicazioneAttualeCO", "PubblicazioneAttualeCO", "Pd25Guid=Guid")
                .Biz("PubblicazioneAttualeCOBiz", "PubblicazioneAttualeCO", "CO_Extendibility")
                .Entity("PubblicazioneAttualeCO", "PubblicazioneAttualeCOBiz", "HM38_GAMMADOCMAN", "*Guid:System.Guid:HM38_GUID")
                .Open())
            {
                FakeSql.Answer("PD25_COMMESSA", new object[] { "DittaCg18:Decimal", "CodCommessa", "CodSotcomm:Decimal", "Descr" },
                    new object[] { 1m, "C-100", 2m, "COMMESSA CENTO/2" });
                IDictionary<string, string> parameters;
                var manager = RouteToManager.Follow(new CommessaPDController(), "GET", "/v1/{ambiente}/{verticale?}/CommessaPD/{id}",
                    "/v1/" + Scope + "/CommessaPD/C-100?CodSotcomm=2", RequestContext.GetById, out parameters);

                Assert.Equal("COMMESSA CENTO/2", Assert.IsType<CommessaPDDTO>(manager.GetById(new GetByIdParams("C-100", parameters)).DTO).Descr);
                var select = FakeSql.CommandsOn("FROM [PD25_COMMESSA]").First();
                Assert.Equal(new object[] { 1m, "C-100", 2m }, select.Parameters.Cast<SqlParameter>().Select(p => p.Value));
            }
        }

        [Fact]
        public void WithoutAValidLicence_ThePdResourcesAnswer403()
        {
            // A licence row whose activation key does not verify.
            _db.Answer("FW63_LICENZE", new object[] { "R0:Int32", "R1", "R2", "R3:DateTime" },
                new object[] { 0, "0000000001", "NON-VALIDA", new DateTime(2020, 1, 1) },
                new object[] { 1, "01234567890", null, null },
                new object[] { 2, "RSSMRA80A01H501U", null, null });

            var progetto = Send(HttpMethod.Get, "/api/v1/" + Scope + "/Progetto/P01");
            Assert.Equal(HttpStatusCode.Forbidden, progetto.StatusCode);
            Assert.Equal("invalid license", progetto.Text());
            var articoli = Send(HttpMethod.Post, "/api/v1/" + Scope + "/McItemPD?_op=search", "{\"Items\":[]}");
            Assert.Equal(HttpStatusCode.Forbidden, articoli.StatusCode);

            // The session was opened for the claims' user, then the licence 5070 was read.
            Assert.Contains(_db.Executed("FW07_APPUSER"), s => "mario".Equals(Parameter(s, "userName")));
            Assert.Equal(5070L, Convert.ToInt64(Parameter(_db.Executed("FW63_LICENZE").First(), "pCodLicenza")));
        }

        [Fact]
        public void NodeOfAProject_IsHandedOnToTheNodeResource_BehindTheLicenceCheck()
        {
            _db.Answer("FW63_LICENZE", new object[] { "R0:Int32", "R1", "R2", "R3:DateTime" },
                new object[] { 0, "0000000001", "NON-VALIDA", new DateTime(2020, 1, 1) },
                new object[] { 1, "01234567890", null, null },
                new object[] { 2, "RSSMRA80A01H501U", null, null });

            var nodo = Send(HttpMethod.Get, "/api/v1/" + Scope + "/ProgettoPD/P01/Nodo/N2");

            // The node's GetById route opened the session and ran the licence check.
            Assert.Equal(HttpStatusCode.Forbidden, nodo.StatusCode);
            Assert.Equal("invalid license", nodo.Text());
            Assert.Equal(5070L, Convert.ToInt64(Parameter(_db.Executed("FW63_LICENZE").First(), "pCodLicenza")));
        }

        private static object Parameter(FakeSqlServer.Statement statement, string name)
        {
            return statement.Parameters.Where(p => p.Key.TrimStart('@') == name).Select(p => p.Value).Single();
        }
    }
}
