using System;
using Newtonsoft.Json.Linq;
using TORMEVEX;
using Xunit;

namespace Rest.Tests
{
    public class TormevexTests
    {
        private const string Resource = "POST /invoiceqrserver/QRCodeADE__getLastQRCode";

        [Fact]
        public void GetLastQRCode_PostsTheDeviceWithTheAppToken_AndReadsTheReading()
        {
            using (var srv = new LocalServer(r => r.Key == Resource
                ? Reply.Json("{\"Id\":\"7\",\"IdDevice\":\"DEV1\",\"VatNumber\":\"IT01234567890\",\"BusinessName\":\"ACME spa\",\"SentToClient\":true}")
                : Reply.Code(400)))
            {
                Environment.SetEnvironmentVariable("TORMEVEX_INVOICEQR_URI", srv.BaseUrl + "/invoiceqrserver");
                bool notFound = true;
                CLSCO_LETTURA lettura = null;

                new CLSCO_QRCODEADE().GetLastQRCode("DEV1", ref notFound, ref lettura);

                Assert.False(notFound);
                Assert.Equal("7", lettura.Id);
                Assert.Equal("ACME spa", lettura.BusinessName);
                Assert.Equal("IT01234567890", lettura.VatNumber);
                Assert.True(lettura.SentToClient);
                var req = srv.Single(Resource);
                Assert.Equal("YOUR_APP_TOKEN", req.Headers["AppToken"]);
                Assert.Equal("DEV1", (string)JObject.Parse(req.Body)["IdDevice"]);
            }
        }

        [Fact]
        public void GetLastQRCode_On404_SetsNotFound_AndKeepsTheCallersReading()
        {
            using (var srv = new LocalServer(r => Reply.Code(404)))
            {
                Environment.SetEnvironmentVariable("TORMEVEX_INVOICEQR_URI", srv.BaseUrl + "/invoiceqrserver");
                bool notFound = false;
                var before = new CLSCO_LETTURA { Id = "old" };
                var lettura = before;

                new CLSCO_QRCODEADE().GetLastQRCode("DEV2", ref notFound, ref lettura);

                Assert.True(notFound);
                Assert.Same(before, lettura);
                Assert.Single(srv.Requests);
            }
        }

        [Fact]
        public void GetLastQRCode_RetriesAServerError_AndThrowsAfterTenTries()
        {
            using (var srv = new LocalServer(r => Reply.Code(500)))
            {
                Environment.SetEnvironmentVariable("TORMEVEX_INVOICEQR_URI", srv.BaseUrl + "/invoiceqrserver");
                bool notFound = false;
                CLSCO_LETTURA lettura = null;

                var ex = Assert.Throws<Exception>(() => new CLSCO_QRCODEADE().GetLastQRCode("DEV3", ref notFound, ref lettura));

                Assert.Contains("InternalServerError", ex.Message);
                Assert.Equal(10, srv.Requests.Count);
                Assert.Null(lettura);
            }
        }
    }
}
