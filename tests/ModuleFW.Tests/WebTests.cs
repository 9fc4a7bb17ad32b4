using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Http;
using System.Net.Http.Headers;
using System.Text;
using ModuleCO.Tests;
using Newtonsoft.Json.Linq;
using SolraDex.AlyCE.Services.Common;
using SolraDex.AlyCE.Services.Common.DTO;
using SolraDex.AlyCE.Services.Common.Params;
using SolraDex.FenriVia.FW_TabelleModulo.Controllers;
using SolraDex.FenriVia.FW_TabelleModulo.DTO;
using Web.Tests;
using Wfo.Tests;
using Xunit;

namespace ModuleFW.Tests
{
    /// <summary>
    /// SolnoVio.exe run from a folder that holds the FW web module (SolraDex.FenriVia.FW_TabelleModulo
    /// with its DTOs): the host loads its controllers and serves their v1 routes; every request
    /// opens an AlyCE session on the environment's database (the TDS fake) and runs the licence
    /// check, which refuses here.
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
            RouteToManager.Load("SolraDex.FenriVia.FW_TabelleModulo");
        }

        public WebTests()
        {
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
        public void SolnoVio_ServesTheLicenceAndPolyedroResourcesUnderV1()
        {
            var document = JObject.Parse(_host.Send(HttpMethod.Get, "/api/api-docs").Text());
            var paths = (JObject)document["paths"];

            // The licence is only searched by its code (with ?info=true for the full check).
            Assert.NotNull(paths["/v1/{ambiente}/{verticale?}/License{._op=search?}"]["post"]);
            Assert.Null(paths["/v1/{ambiente}/{verticale?}/License/{id}"]);
            // The portal operations are POSTs on the resource, chosen by _op.
            Assert.NotNull(paths["/v1/{ambiente}/{verticale?}/polyedroservice"]["post"]);
            Assert.NotNull(paths["/v1/{ambiente}/{verticale?}/polyedroservice/{id}"]["get"]);

            // Behind the licence check, the licence's search route reaches the licences' manager, which reads the
            // licence of the code searched and, as the route's query asks, verifies it.
            using (new CoSession().Open())
            {
                FakeSql.Answer("FW63_LICENZE", new object[] { "R0:Int32", "R1", "R2", "R3:DateTime" },
                    new object[] { 0, "0000000001", "NON-VALIDA", new DateTime(2020, 1, 1) },
                    new object[] { 1, "01234567890", null, null },
                    new object[] { 2, "RSSMRA80A01H501U", null, null });
                IDictionary<string, string> parameters;
                var manager = RouteToManager.Follow(new LicenseFWController(), "POST", "/v1/{ambiente}/{verticale?}/License{._op=search?}",
                    "/v1/" + Scope + "/License?_op=search&info=true", RequestContext.Search, out parameters);
                Assert.Equal("true", parameters["info"]);

                var search = new SearchGroupDTO { Items = { new SearchElementDTO("CodLicenza", "5070") } };
                var dto = Assert.IsType<SearchResultDTO<LicenseFWDTO>>(manager.Search(new SearchParams(search, parameters)).DTO).Data.Single();
                Assert.Equal("0000000001", dto.NumLicenza);
                Assert.False(dto.IsValid);
                Assert.Equal(5070L, Convert.ToInt64(FakeSql.CommandsOn("FROM FW63_LICENZE")[0].Parameter("pCodLicenza")));
            }
        }

        [Fact]
        public void WithoutAValidLicence_TheFwResourcesAnswer403()
        {
            _db.Answer("FW63_LICENZE", new object[] { "R0:Int32", "R1", "R2", "R3:DateTime" },
                new object[] { 0, "0000000001", "NON-VALIDA", new DateTime(2020, 1, 1) },
                new object[] { 1, "01234567890", null, null },
                new object[] { 2, "RSSMRA80A01H501U", null, null });

            var license = Send(HttpMethod.Post, "/api/v1/" + Scope + "/License?_op=search&info=true", "{\"Items\":[{\"PropertyName\":\"CodLicenza\",\"Value\":\"5070\"}]}");
            Assert.Equal(HttpStatusCode.Forbidden, license.StatusCode);
            Assert.Equal("invalid license", license.Text());
            var companies = Send(HttpMethod.Post, "/api/v1/" + Scope + "/polyedroservice?_op=get_portal_companies", "{}");
            Assert.Equal(HttpStatusCode.Forbidden, companies.StatusCode);

            Assert.Equal(5070L, Convert.ToInt64(_db.Executed("FW63_LICENZE").First().Parameters.Single(p => p.Key.TrimStart('@') == "pCodLicenza").Value));
        }
    }
}
