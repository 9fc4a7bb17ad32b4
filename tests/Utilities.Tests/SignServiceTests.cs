using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Security.Cryptography;
using System.Text;
using Newtonsoft.Json.Linq;
using SolraDex.AlyCE.FW_LorbeZo;
using SolraDex.AlyCE.FW_LorbeZo.Exceptions;
using Xunit;

namespace Utilities.Tests
{
    /// <summary>
    /// 135: the signature client against a local HTTP server standing for the auth and signature
    /// write/read APIs (their addresses are the configuration's).
    /// </summary>
    public class SignServiceTests : IDisposable
    {
        private readonly LocalHttpServer _server;
        private readonly string _file = Path.Combine(Path.GetTempPath(), "fattura(1)_" + Guid.NewGuid().ToString("N") + ".pdf");

        public SignServiceTests()
        {
            _server = new LocalHttpServer(Answer);
            File.WriteAllBytes(_file, Encoding.ASCII.GetBytes("%PDF-1.4 test"));
        }

        public void Dispose()
        {
            _server.Dispose();
            File.Delete(_file);
        }

        private static string Hex(string text)
        {
            using (var sha = SHA256.Create())
                return string.Concat(sha.ComputeHash(Encoding.UTF8.GetBytes(text)).Select(b => b.ToString("x2")));
        }

        private static Tuple<int, string> Answer(LocalHttpServer.Request request)
        {
            switch (request.Path)
            {
                case "/auth/v2/nonces":
                    return Tuple.Create(200, "{\"nonce\":\"N1\"}");
                case "/auth/v2/tokens":
                    var body = JObject.Parse(request.Body);
                    var expected = Hex(Hex("mario" + "pwd") + "N1");
                    return (string)body["digest"] == expected
                        ? Tuple.Create(200, "{\"accessToken\":\"T0K\"}")
                        : Tuple.Create(403, "{\"code\":\"AUTH\",\"message\":\"wrong digest\"}");
                case "/write/v1/rpc/upload/sync":
                    return request.Headers["Authorization"] == "Bearer T0K"
                        ? Tuple.Create(200, "{\"hubId\":\"H42\"}")
                        : Tuple.Create(403, "{\"message\":\"token missing\"}");
                case "/read/v1/documents/H42":
                    return Tuple.Create(200, "{\"hubId\":\"H42\",\"cctId\":0,\"currentStatus\":{\"statusCode\":\"Firmato\"}," +
                        "\"extStatus\":{\"statusCode\":\"CCT_KO\",\"errorDescription\":\"archivio chiuso\"}," +
                        "\"documentStatus\":{\"code\":\"SIGNED\"},\"statusHistory\":[{\"statusCode\":\"Caricato\"},{\"statusCode\":\"Firmato\"}]}");
                case "/read/v1/documents/GW":
                    return Tuple.Create(502, "<html><body>Bad Gateway</body></html>");
                case "/read/v1/documentTypes/inUse":
                    return Tuple.Create(200, "[{\"code\":\"FT\",\"title\":\"Fattura\"}]");
                default:
                    return Tuple.Create(404, "{\"code\":\"404\",\"message\":\"not found\"}");
            }
        }

        private ISignService Service()
        {
            var conf = new AlbenixServiceConf((SolraDex.AlyCE.Common.Authentication.ISession)null)
            {
                Endpoint_auth = _server.BaseUrl + "/auth",
                Endpoint_write = _server.BaseUrl + "/write",
                Endpoint_read = _server.BaseUrl + "/read",
                AppName = "Enterprise",
                AppVersion = "1.0",
                AppUseragent = "Alyante",
                CorrelationId = "C1",
                UserName = "Mario",
                Password = "pwd",
                TransmitterId = "T-01",
            };
            return new SignServiceFactory().CreateSignService(conf);
        }

        [Fact]
        public void LoginAndSignCades_SendsTheRequestAndReturnsTheHubId()
        {
            var service = Service();
            service.Login();

            var hubId = service.SignCades(_file, new Dictionary<string, string> { { "TipoDocumento", "FATT" } },
                new Owner { kind = "company", companyName = "ACME", fiscalCode = "01234567890" },
                new Signer { fiscalCode = "RSSMRA80A01H501U", pin = "1234" }, null, true);

            Assert.Equal("H42", hubId);
            var sign = _server.Requests.Single(r => r.Path == "/write/v1/rpc/upload/sync");
            Assert.Equal("Enterprise", sign.Headers["X-App-Name"]);
            var json = JObject.Parse(sign.Body);
            Assert.Equal("cades", (string)json["signatureMode"]);
            Assert.StartsWith("fattura_1__", (string)json["fileName"]);
            Assert.Equal("%PDF-1.4 test", Encoding.ASCII.GetString(Convert.FromBase64String((string)json["fileContent"])));
            Assert.Equal("FATT", (string)json["documentType"]);
            Assert.Equal("T-01", (string)json["transmitterId"]);
            Assert.True((bool)json["autoSendCCT"]);
            Assert.True((bool)json["withoutFile"]);
            Assert.Equal("1234", (string)json["signer"]["pin"]);
            Assert.Equal("ACME", (string)json["owner"]["companyName"]);
        }

        [Fact]
        public void DocumentQueries_ReadTheDocumentRecord()
        {
            var service = Service();
            service.Login();

            Assert.Equal("SIGNED", service.GetDocumentStatus("H42"));
            Assert.True(service.IsDocumentSigned("H42"));
            Assert.Equal("CCT_KO", service.GetCctStatus("H42"));
            var noId = Assert.Throws<Exception>(() => service.GetCctId("H42"));
            Assert.Equal("Firmato. CCT_KO. archivio chiuso", noId.Message);
            Assert.Equal(new[] { new KeyValuePair<string, string>("FT", "Fattura") }, service.GetDocumentTypes(true));
            Assert.All(_server.Requests.Where(r => r.Path.StartsWith("/read")), r => Assert.Equal("Bearer T0K", r.Headers["Authorization"]));
        }

        [Fact]
        public void ServerErrors_BecomeAlbenixRestExceptions()
        {
            var service = Service();

            var wrongLogin = Assert.Throws<AlbenixRestException>(() => service.Login("mario", "other"));
            Assert.Equal(AlbenixRestException.GENERIC_WEB_EXCEPTION, wrongLogin.returnCode);
            Assert.Equal("AUTH - wrong digest", wrongLogin.Message);

            var notFound = Assert.Throws<AlbenixRestException>(() => service.GetDocumentStatus("nope"));
            Assert.Equal("404 - not found", notFound.Message);
            Assert.Throws<FileNotFoundException>(() => service.SignSync("pades", _file + ".missing", null, null, null, null, null, "T"));
        }

        [Fact]
        public void ServerErrorWithAPlainBody_BecomesAnAlbenixRestException()
        {
            var gateway = Assert.Throws<AlbenixRestException>(() => Service().GetDocumentStatus("GW"));
            Assert.Equal(AlbenixRestException.GENERIC_WEB_EXCEPTION, gateway.returnCode);
            Assert.Equal("<html><body>Bad Gateway</body></html>", gateway.Message);
        }
    }
}
