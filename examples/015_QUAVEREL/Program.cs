// Example: the VB6 caller's part of QUAVEREL (login, company id, invoice download, HTML preview)
// against a local stand-in of the hub services.
using System;
using System.Text;
using Rest.Tests;

class Program
{
    const string Invoice = "<FatturaElettronica><FatturaElettronicaBody><DatiGenerali><DatiGeneraliDocumento><Numero>12</Numero>"
        + "</DatiGeneraliDocumento></DatiGenerali></FatturaElettronicaBody></FatturaElettronica>";

    static void Main()
    {
        using (var service = new LocalServer(r =>
        {
            switch (r.Key)
            {
                case "POST /v2/nonces": return Reply.Json("{\"nonce\":\"abc\"}");
                case "POST /v2/tokens": return Reply.Json("{\"accessToken\":\"token-1\"}");
                case "GET /v3/items": return Reply.Json("{\"items\":[{\"item\":{\"base\":{\"id\":\"COMPANY-1\"}}}]}");
                case "GET /v2/invoices/HUB-1/download": return Reply.Json(Invoice);
                case "POST /fpr2html":
                    return Reply.Json("{\"html\":\"" + Convert.ToBase64String(Encoding.UTF8.GetBytes("<div id=\"fattura-elettronica\" class=\"page\">...</div>")) + "\"}");
            }
            return Reply.Code(404);
        }))
        {
            var q = new QUAVEREL.QUAVEREL();
            var p = new QUAVEREL.CInitParameters
            {
                EndPointAuth = service.BaseUrl, EndPointCompanyRegistry = service.BaseUrl, EndPointRead = service.BaseUrl,
                EndPointVediFattura = service.BaseUrl, UserName = "user", Password = "password", XAppName = "EXAMPLE", XAppVersion = "1.0"
            };
            string errori = "", html = "";
            q.Inizializza(p, ref errori);
            Console.WriteLine("Running: " + q.Running + " " + errori);
            Console.WriteLine("Company id: " + q.GetAlbenixID("01234567890", ref errori));
            string xml = q.GetXML("COMPANY-1", "HUB-1", ref errori);
            Console.WriteLine("Invoice number: " + q.getnumfattura(xml));
            q.GetHTML(xml, 0, true, ref html, ref errori);
            Console.WriteLine("HTML preview: " + html + errori);
        }
    }
}
