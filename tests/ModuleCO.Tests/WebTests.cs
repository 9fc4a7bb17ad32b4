using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Http;
using System.Net.Http.Headers;
using System.Text;
using Newtonsoft.Json.Linq;
using SolraDex.AlyCE.Services.Common;
using SolraDex.AlyCE.Services.Common.Params;
using SolraDex.FenriVia.CO_TabelleModulo.Controllers;
using SolraDex.FenriVia.CO_TabelleModulo.DTO;
using Web.Tests;
using Wfo.Tests;
using Xunit;

namespace ModuleCO.Tests
{
    /// <summary>
    /// SolnoVio.exe run from a folder that holds the CO web module (SolraDex.FenriVia.CO_TabelleModulo
    /// with its DTOs and the CO_Extendibility resolvers): the host loads its controllers by the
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
            RouteToManager.Load("SolraDex.FenriVia.CO_TabelleModulo");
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
        public void SolnoVio_ServesTheCoResourcesUnderV1()
        {
            var document = JObject.Parse(_host.Send(HttpMethod.Get, "/api/api-docs").Text());
            var paths = (JObject)document["paths"];

            foreach (var resource in new[] { "Agenzia", "Anagrafica", "AnagraficaIntermedioCO", "Azienda", "Banca", "Iva", "MasterRegistrazioneCO", "SedeCO", "StatoEsteroCO", "ValutaCO" })
            {
                Assert.True(paths["/v1/{ambiente}/{verticale?}/" + resource + "/{id}"]?["get"] != null, resource);
                Assert.True(paths["/v1/{ambiente}/{verticale?}/" + resource]?["post"] != null, resource);
                Assert.True(paths["/v1/{ambiente}/{verticale?}/" + resource + "{._op=search?}"]?["post"] != null, resource);
            }
            // Payment conditions have their own capabilities.
            Assert.NotNull(paths["/v1/{ambiente}/{verticale?}/CondizionePagamentoCO/{id}"]);
            // The branch of a bank; the operations on a company, a VAT code and a media id.
            Assert.NotNull(paths["/v1/{ambiente}/{verticale?}/Banca/{codBanca}/Agenzia/{id}"]["get"]);
            Assert.NotNull(paths["/v1/{ambiente}/{verticale?}/Azienda/{id?}"]["post"]);
            Assert.NotNull(paths["/v1/{ambiente}/{verticale?}/Iva/{id?}"]["post"]);
            foreach (var op in new[] { "defaultpath", "defaultmedia", "allpaths", "allmedias" })
                Assert.NotNull(paths["/v1/{ambiente}/{verticale?}/Hypermedia/{IdMedia}{._op=" + op + "?}"]["post"]);

            // Behind the licence check, the branch's route reaches the branch's manager, which reads the branch of
            // the bank that the route's query names.
            using (new CoSession()
                .Biz("AgenziaCOBiz", "AgenziaCO", "CO_TabelleModulo")
                .Entity("AgenziaCO", "AgenziaCOBiz", "CG13_AGENZIE",
                    "*CodiceBanca:System.Decimal:CG13_BANCA_CG12", "*CodiceAgenziaCO:System.Decimal:CG13_CODCAB", "Descr:System.String:CG13_DESCR")
                .Open())
            {
                FakeSql.Answer("CG13_AGENZIE", new object[] { "CodiceBanca:Decimal", "CodiceAgenziaCO:Decimal", "Descr" }, new object[] { 3069m, 1600m, "MILANO CENTRO" });
                IDictionary<string, string> parameters;
                var manager = RouteToManager.Follow(new AgenziaCOController(), "GET", "/v1/{ambiente}/{verticale?}/Agenzia/{id}",
                    "/v1/" + Scope + "/Agenzia/1600?CodBanca=3069", RequestContext.GetById, out parameters);

                Assert.Equal("MILANO CENTRO", Assert.IsType<AgenziaCODTO>(manager.GetById(new GetByIdParams("1600", parameters)).DTO).Descrizione);
                var select = FakeSql.CommandsOn("FROM [CG13_AGENZIE]").Single();
                Assert.Equal(new object[] { 1600m, 3069m }, select.Parameters.Cast<SqlParameter>().Select(p => p.Value).OrderBy(v => v));
            }
        }

        [Fact]
        public void WithoutAValidLicence_TheCoResourcesAnswer403()
        {
            // A licence row whose activation key does not verify.
            _db.Answer("FW63_LICENZE", new object[] { "R0:Int32", "R1", "R2", "R3:DateTime" },
                new object[] { 0, "0000000001", "NON-VALIDA", new DateTime(2020, 1, 1) },
                new object[] { 1, "01234567890", null, null },
                new object[] { 2, "RSSMRA80A01H501U", null, null });

            var banca = Send(HttpMethod.Get, "/api/v1/" + Scope + "/Banca/3069");
            Assert.Equal(HttpStatusCode.Forbidden, banca.StatusCode);
            Assert.Equal("invalid license", banca.Text());
            var agenzia = Send(HttpMethod.Get, "/api/v1/" + Scope + "/Banca/3069/Agenzia/1600");
            Assert.Equal(HttpStatusCode.Forbidden, agenzia.StatusCode);
            var polyedro = Send(HttpMethod.Post, "/api/v1/" + Scope + "/Azienda/7?_op=getbyid_polyedro", "{}");
            Assert.Equal(HttpStatusCode.Forbidden, polyedro.StatusCode);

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
