using System.Linq;
using System.Text;
using Newtonsoft.Json.Linq;
using SOLVEVIO;
using Xunit;

namespace Rest.Tests
{
    public class SolvevioTests
    {
        private static LocalServer Hub(bool signerKnown = false)
        {
            return new LocalServer(r =>
            {
                switch (r.Key)
                {
                    case "POST /v2/nonces": return Reply.Json("{\"nonce\":\"N7\"}");
                    case "POST /v2/tokens":
                        return (string)JObject.Parse(r.Body)["password"] == Hash.Digest("Luca", "Pw", "N7")
                            ? Reply.Json("{\"accessToken\":\"TOK7\"}") : Reply.Code(401);
                    case "GET /v3/items/": return Reply.Json("{\"items\":[{\"item\":{\"base\":{\"id\":\"ALB-3\"}}}]}");
                    case "POST /v1/rpc/upload/async": return Reply.Json("{\"hubId\":\"DOC1\"}", 202);
                    case "POST /v1/jobs/start": return Reply.Json("{}");
                    case "GET /v1/documents/DOC1": return Reply.Json("{\"documentStatus\":{\"code\":\"SIGNED\"}}");
                    case "GET /v1/documents/DOC1/download/file": return new Reply { Bytes = new byte[] { 37, 80, 68, 70 }, ContentType = "application/pdf" };
                    case "POST /v1/rest/signers/search":
                        return Reply.Json("{\"totalPages\":2,\"signers\":[{\"firstName\":\"Mario\",\"lastName\":\"Rossi\",\"fiscalCode\":\"RSSMRA\",\"sex\":\"M\","
                            + "\"cellNumber\":\"333\",\"email\":\"m@r.it\",\"ownerDescription\":\"ACME\",\"certificates\":[{\"type\":\"FES\"},{\"type\":\"FEA\"}]}]}");
                    case "GET /v1/rest/signers/searchByFiscalCode":
                        return signerKnown ? Reply.Json("{\"id\":\"12\",\"certificates\":[{\"type\":\"FEA\"}]}") : Reply.Code(404);
                    case "POST /v2/rest/signer": return Reply.Json("{\"signerId\":\"77\"}", 201);
                    case "POST /v1/rest/extra-signature/create/fes": return Reply.Json("{}");
                    case "POST /v2/rest/extra-signature/create/fes": return Reply.Json("{}", 201);
                }
                return Reply.Code(404);
            });
        }

        private static CWSCaller LoggedIn(LocalServer srv, out string errori, string password = "Pw")
        {
            var caller = new CWSCaller();
            errori = "";
            caller.Initialize(new CWSCallerInitParameters
            {
                EndPointAuth = srv.BaseUrl, EndPointRead = srv.BaseUrl, EndPointWrite = srv.BaseUrl, EndPointRegistry = srv.BaseUrl,
                EndPointSignersRead = srv.BaseUrl, EndPointSignersWrite = srv.BaseUrl,
                UserName = "Luca", Password = password, CompanyCF = "01234567890", XAppName = "APP", XUserID = "U1", UserAgent = "UA"
            }, ref errori);
            return caller;
        }

        [Fact]
        public void Initialize_LogsIn_AndLooksUpTheCompany()
        {
            using (var srv = Hub())
            {
                string errori;
                var caller = LoggedIn(srv, out errori);

                Assert.Equal("", errori);
                Assert.Equal("TOK7", caller.Token);
                Assert.Equal("Luca", (string)JObject.Parse(srv.Single("POST /v2/nonces").Body)["username"]);
                var items = srv.Single("GET /v3/items/");
                Assert.Equal("Bearer TOK7", items.Headers["Authorization"]);
                Assert.Equal("01234567890", items.Query["identifier.taxId"]);
            }
        }

        [Fact]
        public void Initialize_Refused_ReportsTheError()
        {
            using (var srv = Hub())
            {
                string errori;
                var caller = LoggedIn(srv, out errori, "wrong");

                Assert.Contains("Unauthorized", errori);
                Assert.Equal("", caller.Token);
            }
        }

        [Fact]
        public void SignDocumentAsync_UploadsTheDocument_AndStartsTheJob()
        {
            using (var srv = Hub())
            {
                string errori;
                var caller = LoggedIn(srv, out errori);
                var upload = new UploadRequestDTO { fileName = "c.pdf", fileContent = "QUJD", owner = new Owner { companyName = "ACME" } };

                Assert.Equal("DOC1", caller.SignDocumentAsync(upload, ref errori));

                Assert.Equal("", errori);
                var body = JObject.Parse(srv.Single("POST /v1/rpc/upload/async").Body);
                Assert.Equal("c.pdf", (string)body["fileName"]);
                Assert.Equal("ACME", (string)body["owner"]["companyName"]);
                Assert.Equal("DOC1", (string)JObject.Parse(srv.Single("POST /v1/jobs/start").Body)["hubId"]);
            }
        }

        [Fact]
        public void DocumentStatus_ReturnsTheStatusCode()
        {
            using (var srv = Hub())
            {
                string errori;
                var caller = LoggedIn(srv, out errori);

                Assert.Equal("SIGNED", caller.DocumentStatus("DOC1", ref errori));
                Assert.Equal("Bearer TOK7", srv.Single("GET /v1/documents/DOC1").Headers["Authorization"]);
            }
        }

        [Fact]
        public void DownloadFile_ReturnsTheSignedBytes()
        {
            using (var srv = Hub())
            {
                string errori;
                var caller = LoggedIn(srv, out errori);
                object content = null;

                caller.DownloadFile("DOC1", true, ref content, ref errori);

                Assert.Equal("%PDF", Encoding.ASCII.GetString((byte[])content));
                Assert.Equal("true", srv.Single("GET /v1/documents/DOC1/download/file").Query["signed"]);
            }
        }

        [Fact]
        public void SignersSearch_ReturnsOneItemPerCertificate()
        {
            using (var srv = Hub())
            {
                string errori;
                var caller = LoggedIn(srv, out errori);
                int totalPages = 0;

                var items = ((object[])caller.SignersSearch("01234567890", "rossi", 1, 20, ref totalPages, ref errori)).Cast<SignersSearchResultItem>().ToList();

                Assert.Equal(2, totalPages);
                Assert.Equal(new[] { "FES", "FEA" }, items.Select(i => i.SignatureType));
                Assert.All(items, i => Assert.Equal("Rossi", i.Cognome));
                var req = srv.Single("POST /v1/rest/signers/search");
                Assert.Equal("rossi", req.Query["fullText"]);
                Assert.Equal("20", req.Query["size"]);
            }
        }

        [Fact]
        public void SignersAddFES_UnknownSigner_CreatesTheSignerAndItsFes()
        {
            using (var srv = Hub())
            {
                string errori;
                var caller = LoggedIn(srv, out errori);

                caller.SignersAddFES(new SignersAddFESDTO { itemId = "ALB-3", fiscalCode = "RSSMRA", firstName = "Mario" }, ref errori);

                Assert.Equal("", errori);
                Assert.Equal("Mario", (string)JObject.Parse(srv.Single("POST /v2/rest/signer").Body)["firstName"]);
                Assert.Equal("77", (string)JObject.Parse(srv.Single("POST /v1/rest/extra-signature/create/fes").Body)["signerId"]);
            }
        }

        [Fact]
        public void SignersAddFES_KnownSignerWithoutFes_AddsOnlyTheFes()
        {
            using (var srv = Hub(signerKnown: true))
            {
                string errori;
                var caller = LoggedIn(srv, out errori);

                caller.SignersAddFES(new SignersAddFESDTO { itemId = "ALB-3", fiscalCode = "RSSMRA" }, ref errori);

                Assert.Equal("", errori);
                Assert.Equal(12, (int)JObject.Parse(srv.Single("POST /v2/rest/extra-signature/create/fes").Body)["signerId"]);
                Assert.DoesNotContain(srv.Requests, r => r.Key == "POST /v2/rest/signer");
            }
        }
    }
}
