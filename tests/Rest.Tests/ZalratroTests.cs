using Newtonsoft.Json.Linq;
using Xunit;
using ZALRATRO;

namespace Rest.Tests
{
    public class ZalratroTests
    {
        private static string Config(string baseUrl)
        {
            return "<config><endpoint name=\"B2B_SEMPLIFICATA\" url=\"" + baseUrl + "\"/>"
                 + "<request write=\"false\" path=\"\"/><response write=\"false\" path=\"\"/></config>";
        }

        [Fact]
        public void ConvertiFattura_PostsTheSimplifiedXml_AndReturnsTheOrdinaryOne()
        {
            using (var srv = new LocalServer(r => r.Key == "POST /agyoes/VFSM10toVFPR12"
                ? Reply.Json("{\"xml\":\"<FatturaElettronica versione=\\\"FPR12\\\"/>\"}")
                : Reply.Code(404)))
            {
                var client = new PELLATEC_B2B_FESEMPLIF { ConfigXML = Config(srv.BaseUrl) };
                string ordinaria = null, error = "old";

                client.ConvertiFattura("<FatturaElettronicaSemplificata/>", ref ordinaria, ref error);

                Assert.Equal("", error);
                Assert.Equal("<FatturaElettronica versione=\"FPR12\"/>", ordinaria);
                var req = srv.Single("POST /agyoes/VFSM10toVFPR12");
                Assert.Equal("<FatturaElettronicaSemplificata/>", (string)JObject.Parse(req.Body)["xml"]);
                Assert.StartsWith("application/json", req.Headers["Content-Type"]);
            }
        }

        [Fact]
        public void ConvertiFattura_WithAMalformedAnswer_ReportsTheErrorText()
        {
            using (var srv = new LocalServer(r => Reply.Json("not json")))
            {
                var client = new PELLATEC_B2B_FESEMPLIF { ConfigXML = Config(srv.BaseUrl) };
                string ordinaria = "unchanged", error = "";

                client.ConvertiFattura("<x/>", ref ordinaria, ref error);

                Assert.NotEqual("", error);
                Assert.Equal("unchanged", ordinaria);
            }
        }
    }
}
