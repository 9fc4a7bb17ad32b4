// Example: the VB6 caller's part of VALLARIX.CFEToPDFEngine: PDF through XSL-FO (rendered by fop),
// HTML through XSL, and the PDF from a local stand-in of the rendering service (VALLARIX_FPR2HTML_URI), which
// writes a one-page PDF of the invoice posted (its number and date).
// Usage: FatturaPdfExample.exe [invoiceNumber]
using System;
using System.IO;
using System.Linq;
using System.Text;
using System.Xml.Linq;
using LocalServices;
using Newtonsoft.Json.Linq;
using VALLARIX;

class Program
{
    const string Invoice = "<p:FatturaElettronica xmlns:p=\"http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2\"><FatturaElettronicaBody>"
        + "<DatiGenerali><DatiGeneraliDocumento><Data>2024-05-06</Data><Numero>{0}</Numero></DatiGeneraliDocumento></DatiGenerali></FatturaElettronicaBody></p:FatturaElettronica>";
    const string Fo = "<xsl:stylesheet version=\"1.0\" xmlns:xsl=\"http://www.w3.org/1999/XSL/Transform\" xmlns:fo=\"http://www.w3.org/1999/XSL/Format\">"
        + "<xsl:template match=\"/\"><fo:root><fo:layout-master-set><fo:simple-page-master master-name=\"p\"><fo:region-body margin=\"2cm\"/></fo:simple-page-master>"
        + "</fo:layout-master-set><fo:page-sequence master-reference=\"p\"><fo:flow flow-name=\"xsl-region-body\"><fo:block>Fattura <xsl:value-of select=\"//Numero\"/></fo:block>"
        + "<fo:block><xsl:value-of select=\"//TSNoteApplicativo\"/></fo:block></fo:flow></fo:page-sequence></fo:root></xsl:template></xsl:stylesheet>";
    const string Html = "<xsl:stylesheet version=\"1.0\" xmlns:xsl=\"http://www.w3.org/1999/XSL/Transform\"><xsl:template match=\"/\">"
        + "<html><body>Fattura <xsl:value-of select=\"//Numero\"/></body></html></xsl:template></xsl:stylesheet>";

    static string Temp(string text) { string f = Path.GetTempFileName(); File.WriteAllText(f, text); return f; }

    /// <summary>A one-page PDF showing the lines given (Helvetica), with its cross-reference table.</summary>
    static byte[] Pdf(params string[] lines)
    {
        string text = "BT /F1 14 Tf 72 760 Td " + string.Concat(lines.Select(l => "(" + l.Replace("\\", "\\\\").Replace("(", "\\(").Replace(")", "\\)") + ") Tj 0 -20 Td ")) + "ET";
        string[] objects =
        {
            "<< /Type /Catalog /Pages 2 0 R >>", "<< /Type /Pages /Kids [3 0 R] /Count 1 >>",
            "<< /Type /Page /Parent 2 0 R /MediaBox [0 0 595 842] /Resources << /Font << /F1 4 0 R >> >> /Contents 5 0 R >>",
            "<< /Type /Font /Subtype /Type1 /BaseFont /Helvetica >>", "<< /Length " + text.Length + " >>\nstream\n" + text + "\nendstream"
        };
        var pdf = new StringBuilder("%PDF-1.4\n");
        var offsets = new int[objects.Length];
        for (int i = 0; i < objects.Length; i++)
        {
            offsets[i] = pdf.Length;
            pdf.Append(i + 1).Append(" 0 obj\n").Append(objects[i]).Append("\nendobj\n");
        }
        int xref = pdf.Length;
        pdf.Append("xref\n0 ").Append(objects.Length + 1).Append("\n0000000000 65535 f \n");
        foreach (int offset in offsets) pdf.Append(offset.ToString("D10")).Append(" 00000 n \n");
        pdf.Append("trailer\n<< /Size ").Append(objects.Length + 1).Append(" /Root 1 0 R >>\nstartxref\n").Append(xref).Append("\n%%EOF\n");
        return Encoding.ASCII.GetBytes(pdf.ToString());
    }

    static void Main(string[] args)
    {
        var engine = new CFEToPDFEngine();
        string xml = Temp(string.Format(Invoice, args.Length > 0 ? args[0] : "12")), fo = Temp(Fo), xsl = Temp(Html), html = engine.GetTempFileName(), error = "";
        int modo = 0;
        Console.WriteLine("PDF (fop): " + engine.GeneraPDF(ref xml, ref fo, ref modo));
        Console.WriteLine("HTML: " + File.ReadAllText(engine.GeneraHTML(ref xml, ref xsl, ref html, ref modo)));

        using (var service = new LocalServer(r =>
        {
            if (r.Key != "POST /Rest/fpr2html") return Reply.Code(404);
            XElement invoice = XElement.Parse(Encoding.UTF8.GetString(Convert.FromBase64String((string)JObject.Parse(r.Body)["xmlFattura"])));
            byte[] pdf = Pdf("Fattura n. " + (string)invoice.Descendants("Numero").First() + " del " + (string)invoice.Descendants("Data").First());
            return Reply.Json(new JObject { ["html"] = Convert.ToBase64String(pdf) }.ToString());
        }))
        {
            Environment.SetEnvironmentVariable("VALLARIX_FPR2HTML_URI", service.BaseUrl + "/Rest");
            string pdf = engine.GetTempFileName();
            engine.GetPDFFromLyfaService(ref xml, ref pdf, ref modo, true, ref error);
            Console.WriteLine(error == "" ? "PDF (service): " + new FileInfo(pdf).Length + " bytes, page text: "
                + File.ReadAllLines(pdf).First(l => l.StartsWith("BT")) : "Error: " + error);
        }
    }
}
