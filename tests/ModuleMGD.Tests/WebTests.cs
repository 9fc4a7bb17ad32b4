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
using SolraDex.FenriVia.MG_Documenti.Controllers;
using SolraDex.FenriVia.MG_Documenti.DTO;
using Web.Tests;
using Wfo.Tests;
using Xunit;

namespace ModuleMGD.Tests
{
    /// <summary>
    /// SolnoVio.exe run from a folder that holds the MG_Documenti web module (with its DTOs and the
    /// CO modules it maps through): the host loads its controllers and serves their v1 routes;
    /// every request opens an AlyCE session on the environment's database (the TDS fake) and runs
    /// the licence checks, which refuse here.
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
            RouteToManager.Load("SolraDex.FenriVia.MG_Documenti");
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
            // A licence row whose activation key does not verify.
            _db.Answer("FW63_LICENZE", new object[] { "R0:Int32", "R1", "R2", "R3:DateTime" },
                new object[] { 0, "0000000001", "NON-VALIDA", new DateTime(2020, 1, 1) },
                new object[] { 1, "01234567890", null, null },
                new object[] { 2, "RSSMRA80A01H501U", null, null });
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
        public void SolnoVio_ServesTheDocumentResourcesUnderV1()
        {
            var document = JObject.Parse(_host.Send(HttpMethod.Get, "/api/api-docs").Text());
            var paths = (JObject)document["paths"];

            foreach (var resource in new[] { "Documento", "RigaDocumento", "AnagraficaDocumentoDittaMG" })
            {
                Assert.True(paths["/v1/{ambiente}/{verticale?}/" + resource + "/{id}"]?["get"] != null, resource);
                Assert.True(paths["/v1/{ambiente}/{verticale?}/" + resource + "{._op=search?}"]?["post"] != null, resource);
            }
            // A document's lines, its approval and refusal, the licence of the approval app, the COM test.
            Assert.NotNull(paths["/v1/{ambiente}/{verticale?}/Documento/{id}/Riga/{internalid}"]);
            Assert.NotNull(paths["/v1/{ambiente}/{verticale?}/Documento/{approveId?}"]["post"]);
            Assert.NotNull(paths["/v1/{ambiente}/{verticale?}/Documento/{declineId?}"]["post"]);
            Assert.NotNull(paths["/v1/{ambiente}/{verticale?}/Approve/{._op=checkLicense?}"]["post"]);
            Assert.NotNull(paths["/v1/{ambiente}/comtest/echo/{message?}"]["get"]);
            Assert.NotNull(paths["/v1/{ambiente}/comtest/documento"]["post"]);

            // Behind the licence check, the route of a document type reaches the document types' manager, which
            // reads the type of the session's company.
            using (MgdSession.Documenti())
            {
                FakeSql.Answer("MG3G_DOCDITTA", new object[] { "DittaCg18:Decimal", "CodDocumMg36", "Sezdefault", "IndStaperMg36:Decimal" },
                    new object[] { 1m, "CLI-DDT", "B", 0m });
                IDictionary<string, string> parameters;
                var manager = RouteToManager.Follow(new AnagraficaDocumentoDittaMGController(), "GET", "/v1/{ambiente}/{verticale?}/AnagraficaDocumentoDittaMG/{id}",
                    "/v1/" + Scope + "/AnagraficaDocumentoDittaMG/CLI-DDT", RequestContext.GetById, out parameters);

                Assert.Equal("B", Assert.IsType<AnagraficaDocumentoDittaMGDTO>(manager.GetById(new GetByIdParams("CLI-DDT", parameters)).DTO).Sezdefault);
                var select = FakeSql.CommandsOn("FROM [MG3G_DOCDITTA]").First();
                Assert.Equal(new object[] { 1m, "CLI-DDT" }, select.Parameters.Cast<SqlParameter>().Select(p => p.Value));
            }
        }

        [Fact]
        public void WithoutAValidLicence_TheDocumentResourcesAnswer403()
        {
            var documento = Send(HttpMethod.Get, "/api/v1/" + Scope + "/Documento/1001");
            Assert.Equal(HttpStatusCode.Forbidden, documento.StatusCode);
            Assert.Equal("invalid license", documento.Text());
            var approve = Send(HttpMethod.Post, "/api/v1/" + Scope + "/Documento/1001?_op=approve", "{}");
            Assert.Equal(HttpStatusCode.Forbidden, approve.StatusCode);
            var licence = Send(HttpMethod.Post, "/api/v1/" + Scope + "/Approve?_op=checkLicense", "{}");
            Assert.Equal(HttpStatusCode.Forbidden, licence.StatusCode);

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
