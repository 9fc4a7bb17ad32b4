using System;
using System.IO;
using System.Linq;
using System.Text;
using Newtonsoft.Json.Linq;
using VALLARIX;
using Xunit;

namespace Rest.Tests
{
    public class VallarixTests
    {
        private const string Invoice =
            "<?xml version=\"1.0\" encoding=\"UTF-8\"?>"
          + "<p:FatturaElettronica xmlns:p=\"http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2\">"
          + "<FatturaElettronicaHeader><DatiTrasmissione><IdTrasmittente><IdCodice>X</IdCodice></IdTrasmittente><CodiceDestinatario>ABC1234</CodiceDestinatario></DatiTrasmissione></FatturaElettronicaHeader>"
          + "<FatturaElettronicaBody><DatiGenerali><DatiGeneraliDocumento><Numero>FT/7</Numero></DatiGeneraliDocumento></DatiGenerali></FatturaElettronicaBody>"
          + "</p:FatturaElettronica>";

        private const string HtmlXsl =
            "<xsl:stylesheet version=\"1.0\" xmlns:xsl=\"http://www.w3.org/1999/XSL/Transform\">"
          + "<xsl:template match=\"/\"><html><body><p id=\"nota\"><xsl:value-of select=\"//TSNoteApplicativo\"/></p>"
          + "<p id=\"trasm\"><xsl:value-of select=\"count(//IdTrasmittente)\"/></p><p id=\"num\"><xsl:value-of select=\"//Numero\"/></p></body></html></xsl:template>"
          + "</xsl:stylesheet>";

        private const string FoXsl =
            "<xsl:stylesheet version=\"1.0\" xmlns:xsl=\"http://www.w3.org/1999/XSL/Transform\" xmlns:fo=\"http://www.w3.org/1999/XSL/Format\">"
          + "<xsl:template match=\"/\"><fo:root><fo:layout-master-set><fo:simple-page-master master-name=\"A4\" page-height=\"29.7cm\" page-width=\"21cm\" margin=\"2cm\">"
          + "<fo:region-body/></fo:simple-page-master></fo:layout-master-set><fo:page-sequence master-reference=\"A4\"><fo:flow flow-name=\"xsl-region-body\">"
          + "<fo:block>Fattura <xsl:value-of select=\"//Numero\"/></fo:block><fo:block><xsl:value-of select=\"//TSNoteApplicativo\"/></fo:block>"
          + "</fo:flow></fo:page-sequence></fo:root></xsl:template></xsl:stylesheet>";

        private static string Temp(string content)
        {
            string path = Path.GetTempFileName();
            File.WriteAllText(path, content, new UTF8Encoding(false));
            return path;
        }

        [Fact]
        public void GeneraHTML_AddsTheNote_DropsTransmitterData_AndAppliesTheStylesheet()
        {
            string xml = Temp(Invoice), xsl = Temp(HtmlXsl), html = Path.GetTempFileName();
            int modo = 0;

            string result = new CFEToPDFEngine().GeneraHTML(ref xml, ref xsl, ref html, ref modo);

            string text = File.ReadAllText(result);
            Assert.Contains("<p id=\"nota\">Copia della fattura elettronica disponibile nella Sua area riservata dell'Agenzia delle Entrate</p>", text);
            Assert.Contains("<p id=\"trasm\">0</p>", text);
            Assert.Contains("<p id=\"num\">FT/7</p>", text);
        }

        [Fact]
        public void GeneraHTML_KeepsARiferimentoNormativoWithASingleHash()
        {
            string xml = Temp(Invoice.Replace("</DatiGenerali>", "</DatiGenerali><DatiBeniServizi><DatiRiepilogo><Natura>N2</Natura>"
                + "<RiferimentoNormativo>Art. 7 # c.1</RiferimentoNormativo></DatiRiepilogo></DatiBeniServizi>"));
            string xsl = Temp(HtmlXsl), html = Path.GetTempFileName();
            int modo = 0;

            string result = new CFEToPDFEngine().GeneraHTML(ref xml, ref xsl, ref html, ref modo);

            Assert.Contains("<p id=\"num\">FT/7</p>", File.ReadAllText(result));
        }

        [Fact]
        public void GeneraPDF_RendersTheFoOfTheInvoiceToPdf()
        {
            string xml = Temp(Invoice), fo = Temp(FoXsl);
            int modo = 1;

            string pdf = new CFEToPDFEngine().GeneraPDF(ref xml, ref fo, ref modo);

            byte[] bytes = File.ReadAllBytes(pdf);
            Assert.Equal("%PDF", Encoding.ASCII.GetString(bytes, 0, 4));
            File.Delete(pdf);
        }

        [Fact]
        public void EmbedPDF_AppendsTheAttachmentToTheBody()
        {
            string xml = Temp(Invoice), pdf = Temp("%PDF-1.4"), name = "fattura.pdf";

            string result = new CFEToPDFEngine().EmbedPDF(ref name, ref xml, ref pdf);

            var allegati = System.Xml.Linq.XDocument.Load(result).Root.Element("FatturaElettronicaBody").Elements().Last();
            Assert.Equal("Allegati", allegati.Name.LocalName);
            Assert.Equal("fattura.pdf", (string)allegati.Element("NomeAttachment"));
            Assert.Equal("PDF", (string)allegati.Element("FormatoAttachment"));
            Assert.Equal(Convert.ToBase64String(Encoding.ASCII.GetBytes("%PDF-1.4")), (string)allegati.Element("Attachment"));
        }

        [Fact]
        public void GetPDFFromLyfaService_PostsTheInvoice_AndWritesTheReturnedPdf()
        {
            using (var srv = new LocalServer(r => r.Key == "POST /Rest/fpr2html"
                ? Reply.Json("{\"html\":\"" + Convert.ToBase64String(Encoding.ASCII.GetBytes("%PDF-lyfa")) + "\"}")
                : Reply.Code(404)))
            {
                Environment.SetEnvironmentVariable("VALLARIX_FPR2HTML_URI", srv.BaseUrl + "/Rest");
                string xml = Temp(Invoice), pdf = Path.GetTempFileName(), error = "";
                int modo = 0;

                new CFEToPDFEngine().GetPDFFromLyfaService(ref xml, ref pdf, ref modo, true, ref error);

                Assert.Equal("", error);
                Assert.Equal("%PDF-lyfa", File.ReadAllText(pdf));
                var req = srv.Single("POST /Rest/fpr2html");
                Assert.Equal("True", req.Headers["X-ALBENIX-CALL"]);
                var body = JObject.Parse(req.Body);
                Assert.Equal("ADEPDF", (string)body["qualecontenuto"]);
                Assert.Equal("SEMPLIFICATA", (string)body["modo"]);
                Assert.Equal(Invoice, Encoding.UTF8.GetString(Convert.FromBase64String((string)body["xmlFattura"])));
            }
        }

        [Fact]
        public void GetPDFFromLyfaService_WithAMalformedAnswer_ReportsTheError_AndWritesNothing()
        {
            using (var srv = new LocalServer(r => Reply.Json("{\"html\":\"***\"}")))
            {
                Environment.SetEnvironmentVariable("VALLARIX_FPR2HTML_URI", srv.BaseUrl + "/Rest");
                string xml = Temp(Invoice), pdf = Path.GetTempFileName(), error = "";
                int modo = 1;

                new CFEToPDFEngine().GetPDFFromLyfaService(ref xml, ref pdf, ref modo, false, ref error);

                Assert.Contains("FormatException", error);
                Assert.Equal(0, new FileInfo(pdf).Length);
                Assert.Equal("SOURCEPDF", (string)JObject.Parse(srv.Requests[0].Body)["qualecontenuto"]);
            }
        }
    }
}
