using System;
using System.IO;
using System.Linq;
using System.Text;
using BELRAVEX;
using ICSharpCode.SharpZipLib.Zip.Compression.Streams;
using Newtonsoft.Json.Linq;
using Xunit;

namespace Rest.Tests
{
    public class BelravexTests
    {
        private static LocalServer BankLinkServer()
        {
            return new LocalServer(r =>
            {
                switch (r.Key)
                {
                    case "POST /v2/nonces": return Reply.Json("{\"nonce\":\"N1\"}");
                    case "POST /v2/tokens":
                        return (string)JObject.Parse(r.Body)["digest"] == Hash.Digest("Anna", "Secret", "N1")
                            ? Reply.Json("{\"accessToken\":\"V2TOK\"}") : Reply.Code(401, "denied");
                    case "POST /v3/tokens":
                        return (string)JObject.Parse(r.Body)["token"] == "V2TOK" && r.Query["type"] == "expiring"
                            ? Reply.Json("{\"accessToken\":\"V3TOK\",\"refreshToken\":\"REF\"}") : Reply.Code(401);
                    case "GET /v3/items/": return Reply.Json("{\"totalItems\":1,\"items\":[{\"item\":{\"base\":{\"id\":\"ALB-7\"}}}]}");
                    case "POST /v1/banklink/upload/xls": return Reply.Json("{\"hubId\":\"H-1\"}", 201);
                    case "POST /v1/banklink/upload/cbi":
                        return Reply.Json("{\"code\":\"E1\",\"message\":\"bad file\",\"subErrors\":[{\"field\":\"content\",\"rejectedValue\":\"XX\",\"message\":\"invalid\"}]}", 400);
                    case "GET /v1/banklink/paymentTransactions/PT1":
                        return Reply.Json("{\"id\":\"PT1\",\"amount\":12.5,\"currency\":\"EUR\",\"reconciliationHints\":[{\"hintId\":\"h1\","
                            + "\"counterParty\":{\"companyName\":\"ACME\"},\"transactionPart\":{\"amount\":10},"
                            + "\"documentsreference\":[{\"type\":\"INV\",\"hubId\":\"D1\"}]}]}");
                    case "GET /v1/banklink/files/F1":
                        return Reply.Json("{\"hubId\":\"F1\",\"createdAt\":\"2024-01-02T03:04:05\",\"currentStatusName\":\"UPLOADED\","
                            + "\"lastHubStatus\":{\"name\":\"UPLOADED\"},\"status\":{\"HUB\":[{\"name\":\"RECEIVED\"},{\"name\":\"UPLOADED\"}]}}");
                    case "GET /v1/banklink/files/F1/download": return Reply.Json("CBI-FILE-CONTENT");
                    case "GET /v1/banklink/paymentTransactions/":
                        return string.IsNullOrEmpty(r.Query["continuationToken"])
                            ? Reply.Json("{\"_embedded\":{\"paymentTransactionEntityList\":[{\"id\":\"A\"},{\"id\":\"B\"}]},\"page\":{\"size\":2,\"hasNext\":true,\"continuationToken\":\"NEXT\"}}")
                            : Reply.Json("{\"_embedded\":{\"paymentTransactionEntityList\":[{\"id\":\"C\"}]},\"page\":{\"size\":1,\"hasNext\":false}}");
                }
                return Reply.Code(404);
            });
        }

        private static EBCLS_BANKLINKWS LoggedIn(LocalServer srv, out LoginResponseDTO resp, out string error)
        {
            var ws = new EBCLS_BANKLINKWS
            {
                Username = "Anna", Password = "Secret",
                Endpoint_login = srv.BaseUrl, Endpoint_regV3 = srv.BaseUrl, Endpoint_b2bread = srv.BaseUrl, Endpoint_b2bwrite = srv.BaseUrl
            };
            var req = new LoginRequestDTO { aziendaId = "01234567890" };
            resp = new LoginResponseDTO();
            error = "";
            ws.Login(ref req, ref resp, ref error);
            return ws;
        }

        [Fact]
        public void Login_GetsTheV2Token_ExchangesItForV3_AndLooksUpTheAlbenixId()
        {
            using (var srv = BankLinkServer())
            {
                LoginResponseDTO resp;
                string error;
                LoggedIn(srv, out resp, out error);

                Assert.Equal("", error);
                Assert.Equal("V2TOK", resp.token);
                Assert.Equal("V3TOK", resp.accessToken);
                Assert.Equal("REF", resp.refreshToken);
                Assert.Equal("ALB-7", resp.albenixId);
                var items = srv.Single("GET /v3/items/");
                Assert.Equal("Bearer V3TOK", items.Headers["Authorization"]);
                Assert.Equal("01234567890", items.Query["identifier.taxId"]);
            }
        }

        [Fact]
        public void Login_Refused_ReturnsTheServiceAnswerAsError()
        {
            using (var srv = new LocalServer(r => Reply.Code(401, "denied")))
            {
                LoginResponseDTO resp;
                string error;
                LoggedIn(srv, out resp, out error);

                Assert.Equal("denied", error);
                Assert.Null(resp.accessToken);
            }
        }

        [Fact]
        public void UploadRequest_Xls_PostsTheFileWithIban_AndReturnsTheHubId()
        {
            using (var srv = BankLinkServer())
            {
                LoginResponseDTO resp;
                string error;
                var ws = LoggedIn(srv, out resp, out error);

                string hubId = ws.BankLink_UploadRequest(new BankLinkUploadRequest { content = "QUJD", fileName = "f.xls", iban = "IT60X0542811101000000123456" });

                Assert.Equal("H-1", hubId);
                var req = srv.Single("POST /v1/banklink/upload/xls");
                var body = JObject.Parse(req.Body);
                Assert.Equal("IT60X0542811101000000123456", (string)body["iban"]);
                Assert.Equal("f.xls", (string)body["fileName"]);
                Assert.Equal("Bearer V3TOK", req.Headers["Authorization"]);
                Assert.Equal("ALB-7", req.Headers["X-Item-ID"]);
            }
        }

        [Fact]
        public void UploadRequest_RefusedWithAnErrorBody_ThrowsTheServiceErrorAndSubErrors()
        {
            using (var srv = BankLinkServer())
            {
                LoginResponseDTO resp;
                string error;
                var ws = LoggedIn(srv, out resp, out error);

                var ex = Assert.Throws<Exception>(() => ws.BankLink_UploadRequest(new BankLinkUploadRequest { type = "cbi", content = "XX", iban = "IT00" }));

                Assert.Contains("E1 - bad file", ex.Message);
                Assert.Contains("content - XX - invalid", ex.Message);
                Assert.Null(JObject.Parse(srv.Single("POST /v1/banklink/upload/cbi").Body)["iban"]);
            }
        }

        [Fact]
        public void PaymentTransactionWithHubId_ReadsTheTransactionAndItsHints()
        {
            using (var srv = BankLinkServer())
            {
                LoginResponseDTO resp;
                string error;
                var ws = LoggedIn(srv, out resp, out error);
                var pt = new PaymentTransactionHuidDTO(null);

                ws.BankLink_PaymentTransactionWithHubId("PT1", ref pt);

                Assert.Equal(12.5, pt.amount);
                var hint = pt.reconciliationHints.Cast<ReconciliationHint>().Single();
                Assert.Equal("ACME", hint.counterParty.companyName);
                Assert.Equal(10, hint.transactionPart.amount);
                Assert.Equal("D1", hint.documentsreference.Cast<DocumentsReference>().Single().hubId);
            }
        }

        [Fact]
        public void GetStatusWithHubId_ReadsTheFileStatusHistory()
        {
            using (var srv = BankLinkServer())
            {
                LoginResponseDTO resp;
                string error;
                var ws = LoggedIn(srv, out resp, out error);
                var file = new PaymentFileHuidDTO();

                ws.BankLink_GetStatusWithHubId("F1", ref file);

                Assert.Equal("UPLOADED", file.currentStatusName);
                Assert.Equal("UPLOADED", file.lastHubStatus.name);
                Assert.Equal(new[] { "RECEIVED", "UPLOADED" }, file.status.HUB.Cast<HUB_Status>().Select(s => s.name));
                Assert.Equal(new DateTime(2024, 1, 2, 3, 4, 5), file.createdAt);
            }
        }

        [Fact]
        public void GetFileWithHubId_ReturnsTheDownloadedContent()
        {
            using (var srv = BankLinkServer())
            {
                LoginResponseDTO resp;
                string error;
                var ws = LoggedIn(srv, out resp, out error);

                Assert.Equal("CBI-FILE-CONTENT", ws.BankLink_GetFileWithHubId("F1"));
            }
        }

        [Fact]
        public void AllPaymentTransactions_FollowsTheContinuationToken()
        {
            using (var srv = BankLinkServer())
            {
                LoginResponseDTO resp;
                string error;
                var ws = LoggedIn(srv, out resp, out error);

                var all = ws.BankLink_AllPaymentTransactions(new PaymentTransactionsRequestDTO { ownerId = "OWN" });

                Assert.Equal(3, all.totalTransactions);
                Assert.Equal(new[] { "A", "B", "C" }, all.OutData.Cast<PaymentTransactionHuidDTO>().Select(p => p.id));
                var pages = srv.Requests.Where(r => r.Key == "GET /v1/banklink/paymentTransactions/").ToList();
                Assert.Equal("NEXT", pages[1].Query["continuationToken"]);
                Assert.All(pages, p => Assert.Equal("OWN", p.Query["ownerId"]));
            }
        }

        [Fact]
        public void DeCompress_InflatesZlibBase64()
        {
            var ms = new MemoryStream();
            using (var z = new DeflaterOutputStream(ms))
            {
                var data = Encoding.UTF8.GetBytes("contenuto CBI");
                z.Write(data, 0, data.Length);
            }

            Assert.Equal("contenuto CBI", new EBCLS_BANKLINKWS().DeCompress(Convert.ToBase64String(ms.ToArray())));
        }
    }
}
