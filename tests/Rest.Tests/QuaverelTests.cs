using System;
using System.IO;
using System.Linq;
using System.Text;
using Newtonsoft.Json.Linq;
using QUAVEREL;
using Xunit;

namespace Rest.Tests
{
    public class QuaverelTests
    {
        private const string Invoice =
            "<p:FatturaElettronica xmlns:p=\"http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2\">"
          + "<FatturaElettronicaBody><DatiGenerali><DatiGeneraliDocumento><Numero>FT/42</Numero></DatiGeneraliDocumento></DatiGenerali>"
          + "<Allegati><NomeAttachment>a.pdf</NomeAttachment><FormatoAttachment>PDF</FormatoAttachment><Attachment>QUJD</Attachment></Allegati>"
          + "</FatturaElettronicaBody></p:FatturaElettronica>";

        private static LocalServer HubServer()
        {
            return new LocalServer(r =>
            {
                switch (r.Key)
                {
                    case "POST /v2/nonces": return Reply.Json("{\"nonce\":\"N0NCE\"}");
                    case "POST /v2/tokens":
                        return (string)JObject.Parse(r.Body)["password"] == Hash.Digest("Mario", "Pwd", "N0NCE")
                            ? Reply.Json("{\"accessToken\":\"TOK\"}") : Reply.Code(401);
                    case "GET /v3/items": return Reply.Json("{\"items\":[{\"item\":{\"base\":{\"id\":\"ALB-1\"}}}]}");
                    case "GET /v2/invoices/HUB9/download": return Reply.Json(Invoice);
                    case "POST /fpr2html":
                        var body = JObject.Parse(r.Body);
                        string html = (string)body["type"] == "HTML"
                            ? "<div id=\"fattura-elettronica\" class=\"page\">body</div>" : "%PDF-1.4";
                        return Reply.Json("{\"html\":\"" + Convert.ToBase64String(Encoding.UTF8.GetBytes(html)) + "\"}");
                }
                return Reply.Code(404);
            });
        }

        private static CInitParameters Parameters(string baseUrl)
        {
            return new CInitParameters
            {
                EndPointAuth = baseUrl, EndPointCompanyRegistry = baseUrl, EndPointRead = baseUrl, EndPointVediFattura = baseUrl,
                UserName = "Mario", Password = "Pwd", XAppName = "APP", XAppVersion = "1.0", XCorrelationID = "CORR"
            };
        }

        [Fact]
        public void Inizializza_LogsInWithNonceAndDigest_AndSendsTheTokenOnLaterCalls()
        {
            using (var srv = HubServer())
            {
                var q = new QUAVEREL.QUAVEREL();
                string errori = "";
                q.Inizializza(Parameters(srv.BaseUrl), ref errori);

                Assert.Equal("", errori);
                Assert.True(q.Running);
                Assert.Equal("Mario", (string)JObject.Parse(srv.Single("POST /v2/nonces").Body)["login"]);
                Assert.Equal("APP", srv.Single("POST /v2/tokens").Headers["X-App-Name"]);

                Assert.Equal("ALB-1", q.GetAlbenixID("RSSMRA80A01H501U", ref errori));
                var items = srv.Single("GET /v3/items");
                Assert.Equal("Bearer TOK", items.Headers["Authorization"]);
                Assert.Equal("RSSMRA80A01H501U", items.Query["identifier.taxId"]);
                Assert.Equal("COMPANY", items.Query["fulltext.classifiers"]);
            }
        }

        [Fact]
        public void Inizializza_WithWrongCredentials_ReportsTheError_AndStaysNotRunning()
        {
            using (var srv = HubServer())
            {
                var parameters = Parameters(srv.BaseUrl);
                parameters.Password = "wrong";
                var q = new QUAVEREL.QUAVEREL();
                string errori = "";

                q.Inizializza(parameters, ref errori);

                Assert.Contains("Unauthorized", errori);
                Assert.False(q.Running);
            }
        }

        [Fact]
        public void InizializzaAsync_WithWrongCredentials_ReportsTheError()
        {
            using (var srv = HubServer())
            {
                var parameters = Parameters(srv.BaseUrl);
                parameters.Password = "wrong";
                var q = new QUAVEREL.QUAVEREL();
                string errori = "";

                q.InizializzaAsync(parameters, ref errori);

                Assert.Contains("Unauthorized", errori);
                Assert.False(q.Running);
            }
        }

        [Fact]
        public void GetXML_DownloadsTheInvoiceByHubId()
        {
            using (var srv = HubServer())
            {
                var q = new QUAVEREL.QUAVEREL();
                string errori = "";
                q.Inizializza(Parameters(srv.BaseUrl), ref errori);

                Assert.Equal(Invoice, q.GetXML("ignored", "HUB9", ref errori));
                Assert.Equal("XML", srv.Single("GET /v2/invoices/HUB9/download").Query["format"]);
            }
        }

        [Fact]
        public void GetAlbenixID_WithAMalformedAnswer_ReturnsEmpty_AndReportsTheError()
        {
            using (var srv = new LocalServer(r => Reply.Json("{\"items\":[]}")))
            {
                var q = new QUAVEREL.QUAVEREL();
                string errori = "";
                q.Inizializza(Parameters(srv.BaseUrl), ref errori);
                errori = "";

                Assert.Equal("", q.GetAlbenixID("X", ref errori));
                Assert.NotEqual("", errori);
            }
        }

        [Fact]
        public void GetHTML_SendsTheInvoiceBase64_AndAddsTheNumberHeader()
        {
            using (var srv = HubServer())
            {
                var q = new QUAVEREL.QUAVEREL();
                string errori = "", html = null;
                q.Inizializza(Parameters(srv.BaseUrl), ref errori);

                q.GetHTML(Invoice, 0, true, ref html, ref errori, "Copia");

                Assert.Equal("", errori);
                Assert.Contains("Anteprima fattura FT/42 - Copia", html);
                var req = srv.Single("POST /fpr2html");
                Assert.Equal("true", req.Query["hidetoolbar"]);
                Assert.Equal("true", req.Headers["X-ALBENIX-CALL"]);
                var body = JObject.Parse(req.Body);
                Assert.Equal(Invoice, Encoding.UTF8.GetString(Convert.FromBase64String((string)body["data"])));
                Assert.Equal("SEMPLIFICATA", (string)body["mode"]);
            }
        }

        [Fact]
        public void GetPDF_ReturnsTheDecodedBytes_AndSendsTheHeaderAsTestata()
        {
            using (var srv = HubServer())
            {
                var parameters = Parameters(srv.BaseUrl);
                parameters.ModoConversione = true;
                var q = new QUAVEREL.QUAVEREL();
                string errori = "";
                object pdf = null;
                q.Inizializza(parameters, ref errori);

                q.GetPDF(Invoice, 1, ref pdf, ref errori);

                Assert.Equal("%PDF-1.4", Encoding.UTF8.GetString((byte[])pdf));
                var body = JObject.Parse(srv.Single("POST /fpr2html").Body);
                Assert.Equal("ADEPDF", (string)body["type"]);
                Assert.Equal("COMPLETA", (string)body["mode"]);
                Assert.Equal("Anteprima fattura FT/42", (string)body["testata"]);
            }
        }

        [Fact]
        public void GetAttachments_ReadsTheAllegatiOfTheBody()
        {
            string errori = "";
            var list = ((object[])new QUAVEREL.QUAVEREL().GetAttachments(Invoice, ref errori)).Cast<CAttachment>().ToList();

            Assert.Equal("", errori);
            var a = Assert.Single(list);
            Assert.Equal("a.pdf", a.NomeAttachment);
            Assert.Equal("QUJD", a.Attachment);
        }

        [Fact]
        public void GetAttachments_ReadsAnAttachmentWithoutItsOptionalFormat()
        {
            string xml = Invoice.Replace("<FormatoAttachment>PDF</FormatoAttachment>", "")
                .Replace("</FatturaElettronicaBody>", "<Allegati><NomeAttachment>b.txt</NomeAttachment><Attachment>REVG</Attachment></Allegati></FatturaElettronicaBody>");
            string errori = "";
            var list = ((object[])new QUAVEREL.QUAVEREL().GetAttachments(xml, ref errori)).Cast<CAttachment>().ToList();

            Assert.Equal("", errori);
            Assert.Equal(new[] { "a.pdf", "b.txt" }, list.Select(x => x.NomeAttachment));
            Assert.Null(list[0].FormatoAttachment);
        }

        [Fact]
        public void EmbedPDF_AddsThePdfAsANewAllegati()
        {
            string xml = Path.GetTempFileName(), pdf = Path.GetTempFileName();
            File.WriteAllText(xml, Invoice);
            File.WriteAllBytes(pdf, Encoding.ASCII.GetBytes("%PDF"));
            string name = "copia.pdf";

            string result = new QUAVEREL.QUAVEREL().EmbedPDF(ref name, ref xml, ref pdf);

            string text = File.ReadAllText(result);
            Assert.Contains("<NomeAttachment>copia.pdf</NomeAttachment>", text);
            Assert.Contains("<Attachment>" + Convert.ToBase64String(Encoding.ASCII.GetBytes("%PDF")) + "</Attachment>", text);
            File.Delete(xml); File.Delete(pdf); File.Delete(result);
        }
    }
}
