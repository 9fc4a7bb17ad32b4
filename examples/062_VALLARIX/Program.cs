// Example: the VB6 caller's part of VALLARIX.CFEToPDFEngine: PDF through XSL-FO (rendered by fop),
// HTML through XSL, and the PDF from a local stand-in of the rendering service (VALLARIX_FPR2HTML_URI).
using System;
using System.IO;
using System.Text;
using Rest.Tests;
using VALLARIX;

class Program
{
    const string Invoice = "<p:FatturaElettronica xmlns:p=\"http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2\"><FatturaElettronicaBody>"
        + "<DatiGenerali><DatiGeneraliDocumento><Numero>12</Numero></DatiGeneraliDocumento></DatiGenerali></FatturaElettronicaBody></p:FatturaElettronica>";
    const string Fo = "<xsl:stylesheet version=\"1.0\" xmlns:xsl=\"http://www.w3.org/1999/XSL/Transform\" xmlns:fo=\"http://www.w3.org/1999/XSL/Format\">"
        + "<xsl:template match=\"/\"><fo:root><fo:layout-master-set><fo:simple-page-master master-name=\"p\"><fo:region-body margin=\"2cm\"/></fo:simple-page-master>"
        + "</fo:layout-master-set><fo:page-sequence master-reference=\"p\"><fo:flow flow-name=\"xsl-region-body\"><fo:block>Fattura <xsl:value-of select=\"//Numero\"/></fo:block>"
        + "<fo:block><xsl:value-of select=\"//TSNoteApplicativo\"/></fo:block></fo:flow></fo:page-sequence></fo:root></xsl:template></xsl:stylesheet>";
    const string Html = "<xsl:stylesheet version=\"1.0\" xmlns:xsl=\"http://www.w3.org/1999/XSL/Transform\"><xsl:template match=\"/\">"
        + "<html><body>Fattura <xsl:value-of select=\"//Numero\"/></body></html></xsl:template></xsl:stylesheet>";

    static string Temp(string text) { string f = Path.GetTempFileName(); File.WriteAllText(f, text); return f; }

    static void Main()
    {
        var engine = new CFEToPDFEngine();
        string xml = Temp(Invoice), fo = Temp(Fo), xsl = Temp(Html), html = engine.GetTempFileName(), error = "";
        int modo = 0;
        Console.WriteLine("PDF (fop): " + engine.GeneraPDF(ref xml, ref fo, ref modo));
        Console.WriteLine("HTML: " + File.ReadAllText(engine.GeneraHTML(ref xml, ref xsl, ref html, ref modo)));

        using (var service = new LocalServer(r => Reply.Json("{\"html\":\"" + Convert.ToBase64String(Encoding.ASCII.GetBytes("%PDF-1.4 from service")) + "\"}")))
        {
            Environment.SetEnvironmentVariable("VALLARIX_FPR2HTML_URI", service.BaseUrl + "/Rest");
            string pdf = engine.GetTempFileName();
            engine.GetPDFFromLyfaService(ref xml, ref pdf, ref modo, true, ref error);
            Console.WriteLine(error == "" ? "PDF (service): " + File.ReadAllText(pdf) : "Error: " + error);
        }
    }
}
