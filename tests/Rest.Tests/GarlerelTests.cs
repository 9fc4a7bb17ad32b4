using System;
using System.Linq;
using System.Text;
using GARLEREL;
using Newtonsoft.Json.Linq;
using Xunit;

namespace Rest.Tests
{
    public class GarlerelTests
    {
        private static string B64(string s) { return Convert.ToBase64String(Encoding.UTF8.GetBytes(s)); }

        private static LocalServer Hub()
        {
            return new LocalServer(r =>
            {
                switch (r.Key)
                {
                    case "POST /v2/nonces": return Reply.Json("{\"nonce\":\"NN\"}");
                    case "POST /v2/tokens":
                        return (string)JObject.Parse(r.Body)["password"] == Hash.Digest("Ugo", "Pw", "NN")
                            ? Reply.Json("{\"accessToken\":\"NSOTOK\"}") : Reply.Code(401);
                    case "GET /v1/orders":
                        return r.Query["continuationToken"] == null
                            ? Reply.Json("{\"_embedded\":{\"orderList\":[{\"hubId\":\"H1\",\"order\":{\"orderDetail\":{\"id\":\"ORD-1\",\"issuedAt\":\"2024-05-06\",\"endpointId\":\"EP1\"}}},"
                                + "{\"hubId\":\"H2\",\"order\":{\"orderDetail\":{\"id\":\"ORD-2\",\"issuedAt\":\"2024-05-07\",\"endpointId\":\"EP1\"}}}]},"
                                + "\"page\":{\"size\":2,\"hasNext\":true,\"continuationToken\":\"C2\"}}")
                            : Reply.Json("{\"_embedded\":{\"orderList\":[{\"hubId\":\"H3\",\"order\":{\"orderDetail\":{\"id\":\"ORD-3\"}}}]},\"page\":{\"size\":1,\"hasNext\":false}}");
                    case "GET /v1/orders/H1":
                        return Reply.Json("{\"hubId\":\"H1\",\"order\":{\"orderDetail\":{\"id\":\"ORD-1\",\"issuedAt\":\"2024-05-06\",\"endpointId\":\"EP1\"}}}");
                    case "GET /v1/orders/H1/download": return new Reply { Body = "<Order>ORD-1</Order>", ContentType = "application/xml" };
                    case "POST /v1/transformations/order2html": return Reply.Json("{\"dataout\":\"" + B64("<html>" + Encoding.UTF8.GetString(Convert.FromBase64String((string)JObject.Parse(r.Body)["datain"])) + "</html>") + "\"}");
                    case "POST /v1/transformations/order2pdf": return Reply.Json("{\"dataout\":\"" + B64("%PDF-nso") + "\"}");
                }
                return Reply.Code(404);
            });
        }

        private static PELLATEC_NSOWS LoggedIn(LocalServer srv, out string token, out string error)
        {
            var ws = new PELLATEC_NSOWS
            {
                Username = "Ugo", Password = "Pw",
                ConfigXML = "<config><endpoint name=\"NSO_AUTH\" url=\"" + srv.BaseUrl + "\"/><endpoint name=\"NSO_READ\" url=\"" + srv.BaseUrl
                    + "\"/><endpoint name=\"NSO_TRANSFORMATION\" url=\"" + srv.BaseUrl + "\"/></config>"
            };
            string version = "";
            token = "";
            error = "";
            ws.Login(ref version, ref token, ref error);
            return ws;
        }

        [Fact]
        public void Login_ReturnsTheToken()
        {
            using (var srv = Hub())
            {
                string token, error;
                LoggedIn(srv, out token, out error);

                Assert.Equal("", error);
                Assert.Equal("NSOTOK", token);
                Assert.Equal("Ugo", (string)JObject.Parse(srv.Single("POST /v2/nonces").Body)["username"]);
            }
        }

        [Fact]
        public void ListOrders_CollectsEveryPage_WithTheOrderData()
        {
            using (var srv = Hub())
            {
                string token, error;
                var ws = LoggedIn(srv, out token, out error);
                PELLATEC_COLLECTIONS docs = null;
                var since = new DateTime(2024, 1, 1, 0, 0, 0, DateTimeKind.Utc);

                ws.ListOrders("RCPT", since, ref docs, ref error);

                Assert.Equal("", error);
                Assert.Equal(3, docs.RecordCount());
                var first = (PELLATEC_NSODOCUMENTO)docs[0];
                Assert.Equal("ORD-1", first.FileDocNum);
                Assert.Equal("EP1", first.EndPointId);
                Assert.Equal(new DateTime(2024, 5, 6), first.FileDocData);
                Assert.Same(docs[2], docs.FindElementByKeyValue("HubId", "H3"));
                var pages = srv.Requests.Where(r => r.Key == "GET /v1/orders").ToList();
                Assert.Equal("RCPT", pages[0].Query["ownerId"]);
                Assert.Equal("1704067200000", pages[0].Query["lastTimestampFrom"]);
                Assert.Equal("C2", pages[1].Query["continuationToken"]);
                Assert.Equal("Bearer NSOTOK", pages[0].Headers["Authorization"]);
            }
        }

        [Fact]
        public void ListOrders_WithAMalformedAnswer_ReportsTheError()
        {
            using (var srv = new LocalServer(r => r.Key == "GET /v1/orders" ? Reply.Json("<html>") : Reply.Json("{\"nonce\":\"x\",\"accessToken\":\"t\"}")))
            {
                string token, error;
                var ws = LoggedIn(srv, out token, out error);
                var docs = new PELLATEC_COLLECTIONS();

                ws.ListOrders("RCPT", DateTime.Now, ref docs, ref error);

                Assert.NotEqual("", error);
                Assert.Equal(0, docs.RecordCount());
            }
        }

        [Fact]
        public void DownloadOrders_AddsTheOrderWithItsXml()
        {
            using (var srv = Hub())
            {
                string token, error;
                var ws = LoggedIn(srv, out token, out error);
                var docs = new PELLATEC_COLLECTIONS();

                ws.DownloadOrders("H1", ref docs, ref error);

                Assert.Equal("", error);
                Assert.Equal(1, docs.RecordCount());
                var doc = (PELLATEC_NSODOCUMENTO)docs[0];
                Assert.Equal("<Order>ORD-1</Order>", doc.Content);
                Assert.Equal("ORD-1", doc.FileDocNum);
                Assert.Equal("H1", doc.HubId);
            }
        }

        [Fact]
        public void TrasformOrder2HTML_And2PDF_SendTheXmlBase64_AndDecodeTheAnswer()
        {
            using (var srv = Hub())
            {
                string token, error;
                var ws = LoggedIn(srv, out token, out error);
                string html = null;
                object pdf = null;

                ws.TrasformOrder2HTML("<Order/>", ref html, ref error);
                ws.TrasformOrder2PDF("<Order/>", ref pdf, ref error);

                Assert.Equal("", error);
                Assert.Equal("<html><Order/></html>", html);
                Assert.Equal("%PDF-nso", Encoding.UTF8.GetString((byte[])pdf));
            }
        }
    }
}
