using System;
using System.Linq;
using Newtonsoft.Json.Linq;
using VELBEBEX;
using Xunit;

namespace Rest.Tests
{
    public class TradedInvoicesTests
    {
        private static LocalServer Hub()
        {
            return new LocalServer(r =>
            {
                switch (r.Key)
                {
                    case "POST /v2/nonces": return Reply.Json("{\"nonce\":\"T1\"}");
                    case "POST /v2/tokens":
                        return (string)JObject.Parse(r.Body)["digest"] == Hash.Digest("Ivo", "Pw", "T1")
                            ? Reply.Json("{\"accessToken\":\"V2\"}") : Reply.Code(401, "{\"message\":\"bad credentials\"}");
                    case "POST /v3/tokens": return Reply.Json("{\"accessToken\":\"V3\",\"refreshToken\":\"R3\"}");
                    case "GET /v3/items/": return Reply.Json("{\"items\":[{\"item\":{\"base\":{\"id\":\"SUP-1\"}}}]}");
                    case "GET /v1/status": return Reply.Json("{\"active\":true,\"status\":\"ENABLED\"}");
                    case "GET /v1/overview": return Reply.Json("{\"tradedInvoices\":4,\"tradedAmount\":\"1000.00\",\"downPaymentAmount\":\"800.00\",\"estimatedBalance\":\"180.00\"}");
                    case "GET /v1/traded-invoices":
                        return Reply.Json("{\"items\":[{\"result\":{\"id\":\"I1\",\"amount\":\"120.50\",\"documentNumber\":\"FT/1\",\"documentDate\":\"2024-03-01\","
                            + "\"remainingDays\":30,\"closed\":false,\"supplier\":{\"name\":\"ACME\",\"albenixId\":\"SUP-1\"},\"customer\":{\"name\":\"Beta\"},"
                            + "\"eventHistory\":{\"name\":\"PAID\",\"date\":\"2024-03-05T10:00:00\",\"amount\":\"96.40\"}}}],"
                            + "\"pageInfo\":{\"hasNextPage\":true,\"endCursor\":\"CUR1\"},\"totalRows\":7}");
                }
                return Reply.Code(404);
            });
        }

        private static CLS_INVTRADWS Client(LocalServer srv, string password = "Pw")
        {
            return new CLS_INVTRADWS { Username = "Ivo", Password = password, Endpoint_login = srv.BaseUrl, Endpoint_regV3 = srv.BaseUrl, Endpoint_read = srv.BaseUrl };
        }

        [Fact]
        public void Login_GetsTheTokens_AndTheCompanyId()
        {
            using (var srv = Hub())
            {
                var req = new LoginRequestDTO { aziendaId = "01234567890" };
                var resp = new LoginResponseDTO();
                string error = "";

                Client(srv).Login(ref req, ref resp, ref error);

                Assert.Equal("", error);
                Assert.Equal("V3", resp.accessToken);
                Assert.Equal("SUP-1", resp.albenixId);
                Assert.Equal("1.0", req.versioneservizio);
                Assert.Equal("01234567890", srv.Single("GET /v3/items/").Query["identifier.taxId"]);
            }
        }

        [Fact]
        public void Login_cf_ReturnsTheAccessToken_OrTheRefusal()
        {
            using (var srv = Hub())
            {
                string version = "", token = "", error = "";
                Client(srv).Login_cf(ref version, ref token, ref error);
                Assert.Equal("V3", token);

                token = "";
                Client(srv, "wrong").Login_cf(ref version, ref token, ref error);
                Assert.Contains("bad credentials", error);
                Assert.Equal("", token);
            }
        }

        [Fact]
        public void ServiceStatusAndOverview_ReadTheSupplierState()
        {
            using (var srv = Hub())
            {
                var ws = Client(srv);
                string version = "", token = "", error = "";
                ws.Login_cf(ref version, ref token, ref error);
                var statusReq = new ServiceStatusRequestDTO { supplierAlbenixId = "SUP-1" };
                var status = new ServiceStatusResponseDTO();
                var overviewReq = new OverviewRequestDTO { supplierAlbenixId = "SUP-1" };
                var overview = new OverviewResponseDTO();

                ws.ServiceStatus(ref statusReq, ref status, ref error);
                ws.Overview(ref overviewReq, ref overview, ref error);

                Assert.Equal("", error);
                Assert.True(status.active);
                Assert.Equal("ENABLED", status.status);
                Assert.Equal(4, overview.tradedInvoices);
                Assert.Equal("1000.00", overview.tradedAmount);
                Assert.Equal("Bearer V3", srv.Single("GET /v1/overview").Headers["Authorization"]);
                Assert.Equal("SUP-1", srv.Single("GET /v1/status").Query["supplierAlbenixId"]);
            }
        }

        [Fact]
        public void TradedInvoices_FlattensEachInvoice_AndKeepsThePaging()
        {
            using (var srv = Hub())
            {
                var req = new TradedInvoicesRequestDTO { token = "T", supplierAlbenixId = "SUP-1", after = "CUR0", first = "50" };
                string error = "";

                var page = Client(srv).TradedInvoices(ref req, ref error);

                Assert.Equal("", error);
                Assert.True(page.pageInfo_hasNextPage);
                Assert.Equal("CUR1", page.pageInfo_endCursor);
                Assert.Equal(7, page.totalRows);
                var row = page.OutData.Cast<TradedInvoicesResponse>().Single();
                Assert.Equal("120.50", row.result_amount);
                Assert.Equal("2024-03-01", row.result_documentDate);
                Assert.Equal((short)30, row.result_remainingDays);
                Assert.Equal("ACME", row.result_supplier_name);
                Assert.Equal("Beta", row.result_customer_name);
                Assert.Equal(new DateTime(2024, 3, 5, 10, 0, 0), row.result_eventHistory_date);
                var sent = srv.Single("GET /v1/traded-invoices");
                Assert.Equal("CUR0", sent.Query["after"]);
                Assert.Equal("50", sent.Query["first"]);
                Assert.Equal("Bearer T", sent.Headers["Authorization"]);
            }
        }

        [Fact]
        public void TradedInvoices_ServerError_ReportsItWithAnEmptyPage()
        {
            using (var srv = new LocalServer(r => Reply.Code(500, "boom")))
            {
                var req = new TradedInvoicesRequestDTO();
                string error = "";

                var page = Client(srv).TradedInvoices(ref req, ref error);

                Assert.Contains("boom", error);
                Assert.Empty(page.OutData.Cast<object>());
            }
        }
    }
}
