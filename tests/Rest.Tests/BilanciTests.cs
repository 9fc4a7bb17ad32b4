using System;
using System.Linq;
using System.Text;
using Newtonsoft.Json.Linq;
using RALRAREN;
using Xunit;

namespace Rest.Tests
{
    public class BilanciTests
    {
        private static LocalServer Hub()
        {
            return new LocalServer(r =>
            {
                switch (r.Key)
                {
                    case "POST /v2/nonces": return Reply.Json("{\"nonce\":\"B1\"}");
                    case "POST /v2/tokens":
                        return (string)JObject.Parse(r.Body)["digest"] == Hash.Digest("Eva", "Pw", "B1")
                            ? Reply.Json("{\"accessToken\":\"V2\"}") : Reply.Code(401, "{\"message\":\"bad credentials\"}");
                    case "POST /v3/tokens": return Reply.Json("{\"accessToken\":\"V3\",\"refreshToken\":\"R3\"}");
                    case "GET /v3/items/": return Reply.Json("{\"items\":[{\"item\":{\"base\":{\"id\":\"ALB-9\"}}}]}");
                    case "GET /info": return Reply.Json("{\"name\":\"bilanci\",\"startTime\":\"2024-01-01T00:00:00Z\",\"version\":\"2.1\"}");
                    case "POST /statements": return Reply.Json("{\"id\":\"ST-1\"}", 201);
                    case "DELETE /statements/ST-1": return Reply.Code(204);
                    case "POST /cashflows": return Reply.Json("{\"id\":\"CF-1\"}", 201);
                    case "DELETE /cashflows/ST-1": return Reply.Code(204);
                    case "GET /analyses":
                        return Reply.Json("{\"analyses\":[{\"id\":\"A1\",\"closingDate\":\"2023-12-31\",\"monthsNumber\":12,\"dataSource\":\"XBRL\",\"treasuryDataAvailable\":true},"
                            + "{\"id\":\"A2\",\"closingDate\":\"2022-12-31\",\"monthsNumber\":12,\"dataSource\":\"XBRL\"}]}");
                    case "POST /sitcont1": return Reply.Json("{\"content\":\"" + Convert.ToBase64String(Encoding.ASCII.GetBytes(r.Query["full"] == "true" ? "%PDF-full" : "%PDF-1")) + "\"}");
                    case "POST /sitcont2": return Reply.Json("{\"content\":\"" + Convert.ToBase64String(Encoding.ASCII.GetBytes("%PDF-2")) + "\"}");
                }
                return Reply.Code(404);
            });
        }

        private static CLS_BILANCIWS Client(LocalServer srv, string password = "Pw")
        {
            return new CLS_BILANCIWS
            {
                Username = "Eva", Password = password,
                Endpoint_login = srv.BaseUrl, Endpoint_regV3 = srv.BaseUrl, Endpoint_info = srv.BaseUrl + "/info",
                Endpoint_upload = srv.BaseUrl + "/statements", Endpoint_delete = srv.BaseUrl + "/statements",
                Endpoint_upload_cashflow = srv.BaseUrl + "/cashflows", Endpoint_delete_cashflow = srv.BaseUrl + "/cashflows",
                Endpoint_analyses = srv.BaseUrl + "/analyses", Endpoint_SitCont_1 = srv.BaseUrl + "/sitcont1", Endpoint_SitCont_2 = srv.BaseUrl + "/sitcont2"
            };
        }

        private static CLS_BILANCIWS LoggedIn(LocalServer srv, out LoginResponseDTO resp)
        {
            var ws = Client(srv);
            var req = new LoginRequestDTO { aziendaId = "01234567890" };
            resp = new LoginResponseDTO();
            string error = "";
            ws.Login(ref req, ref resp, ref error);
            Assert.Equal("", error);
            return ws;
        }

        [Fact]
        public void Login_GetsTheTokens_AndTheCompanyId()
        {
            using (var srv = Hub())
            {
                LoginResponseDTO resp;
                LoggedIn(srv, out resp);

                Assert.Equal("V2", resp.token);
                Assert.Equal("V3", resp.accessToken);
                Assert.Equal("R3", resp.refreshToken);
                Assert.Equal("ALB-9", resp.albenixId);
                Assert.Equal("V2", (string)JObject.Parse(srv.Single("POST /v3/tokens").Body)["token"]);
                Assert.Equal("Bearer V3", srv.Single("GET /v3/items/").Headers["Authorization"]);
            }
        }

        [Fact]
        public void Login_Refused_ReportsTheServiceAnswer()
        {
            using (var srv = Hub())
            {
                var ws = Client(srv, "wrong");
                var req = new LoginRequestDTO();
                var resp = new LoginResponseDTO();
                string error = "";

                ws.Login(ref req, ref resp, ref error);

                Assert.Contains("bad credentials", error);
                Assert.Null(resp.accessToken);
            }
        }

        [Fact]
        public void Info_ReadsTheServiceInfo()
        {
            using (var srv = Hub())
            {
                var info = new InfoResponseDTO();
                string error = "";

                Client(srv).Info(ref info, ref error);

                Assert.Equal("bilanci", info.name);
                Assert.Equal("2.1", info.version);
                Assert.Equal("2024-01-01T00:00:00Z", info.startTime);
            }
        }

        [Fact]
        public void FinStatementInsertAndDelete_PostTheDocument_AndDeleteById()
        {
            using (var srv = Hub())
            {
                LoginResponseDTO login;
                var ws = LoggedIn(srv, out login);
                var ins = new FinStatInsRequestDTO { transmitterId = "T1", itemId = "ALB-9", document = "QUJD", idCorrelation = "CORR" };
                var resp = new FinStatInsResponseDTO();
                string error = "";

                ws.FinStatementInsert(ref ins, ref resp, ref error);
                var del = new FinStatDelRequestDTO { statementId = resp.id, transmitterId = "T1", itemId = "ALB-9" };
                ws.FinStatementDelete(ref del, ref error);

                Assert.Equal("", error);
                Assert.Equal("ST-1", resp.id);
                var post = srv.Single("POST /statements");
                Assert.Equal("QUJD", (string)JObject.Parse(post.Body)["document"]);
                Assert.Equal("Bearer V3", post.Headers["Authorization"]);
                Assert.Equal("CORR", post.Headers["X-Correlation-ID"]);
                Assert.Equal("ALB-9", srv.Single("DELETE /statements/ST-1").Query["itemId"]);
            }
        }

        [Fact]
        public void TreasuryDataInsertAndDelete_UseTheCashflowEndpoints()
        {
            using (var srv = Hub())
            {
                LoginResponseDTO login;
                var ws = LoggedIn(srv, out login);
                var ins = new TreasuryDataInsRequestDTO { statementId = "ST-1", document = "Q0Y=", token = "OWN-TOKEN" };
                var resp = new TreasuryDataInsResponseDTO();
                string error = "";

                ws.TreasuryDataInsert(ref ins, ref resp, ref error);
                var del = new TreasuryDataDelRequestDTO { statementId = "ST-1" };
                ws.TreasuryDataDelete(ref del, ref error);

                Assert.Equal("", error);
                Assert.Equal("CF-1", resp.id);
                var post = srv.Single("POST /cashflows");
                Assert.Equal("ST-1", (string)JObject.Parse(post.Body)["statementId"]);
                Assert.Equal("Bearer OWN-TOKEN", post.Headers["Authorization"]);
                Assert.Single(srv.Requests, r => r.Key == "DELETE /cashflows/ST-1");
            }
        }

        [Fact]
        public void FinStatementDelete_OfAnUnknownStatement_ReportsTheError()
        {
            using (var srv = Hub())
            {
                var del = new FinStatDelRequestDTO { statementId = "NOPE" };
                string error = "";

                Client(srv).FinStatementDelete(ref del, ref error);

                Assert.Contains("NotFound", error);
            }
        }

        [Fact]
        public void Analyses_ReturnsOneRowPerAnalysis()
        {
            using (var srv = Hub())
            {
                var req = new AnalysesRequestDTO { ownerId = "OWN", itemId = "ALB-9" };
                string error = "";

                var result = Client(srv).Analyses(ref req, ref error);

                Assert.Equal("", error);
                Assert.Equal(2, result.totalRows);
                var first = result.OutData.Cast<AnalysesResponse>().First();
                Assert.Equal("2023-12-31", first.closingDate);
                Assert.Equal((short)12, first.monthsNumber);
                Assert.True(first.treasuryDataAvailable);
                Assert.Equal("OWN", srv.Single("GET /analyses").Query["ownerId"]);
            }
        }

        [Fact]
        public void SitCont_SendTheRequest_AndReturnTheReport()
        {
            using (var srv = Hub())
            {
                var ws = Client(srv);
                string error = "";
                var r1 = new SitCont1RequestDTO { content = "DATA", apiKey = "K", appClientName = "APP" };
                var o1 = new SitCont1ResponseDTO();
                var r2 = new SitCont2RequestDTO { content = "DATA" };
                var o2 = new SitCont2ResponseDTO();
                var rf = new SitContFullRequestDTO { content = "DATA" };
                var of = new SitContFullResponseDTO();

                ws.SitCont_1(ref r1, ref o1, ref error);
                ws.SitCont_2(ref r2, ref o2, ref error);
                ws.SitCont_Full(ref rf, ref of, ref error);

                Assert.Equal("", error);
                Assert.Equal("%PDF-1", Encoding.ASCII.GetString((byte[])ws.Base64ToPDF(o1.content)));
                Assert.Equal("%PDF-2", Encoding.ASCII.GetString((byte[])ws.Base64ToPDF(o2.content)));
                Assert.Equal("%PDF-full", Encoding.ASCII.GetString((byte[])ws.Base64ToPDF(of.content)));
                Assert.Equal("K", (string)JObject.Parse(srv.Requests.First(r => r.Key == "POST /sitcont1").Body)["apiKey"]);
            }
        }
    }
}
