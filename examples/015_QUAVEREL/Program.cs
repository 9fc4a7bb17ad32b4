// Example: the VB6 caller's part of QUAVEREL (login, company id, invoice download, HTML preview) against a local
// stand-in of the hub services (stubs/LocalServices: HubLogin for the sign-in and registry). The stand-in keeps the
// received invoices (here one, numbered from the arguments), serves them by hub id, and renders the HTML preview
// from the invoice posted.
// Usage: QuaverelExample.exe [taxId] [invoiceNumber]
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.Xml.Linq;
using LocalServices;
using Newtonsoft.Json.Linq;

class Program
{
    static void Main(string[] args)
    {
        string taxId = args.Length > 0 ? args[0] : "01234567890";
        string number = args.Length > 1 ? args[1] : "12";
        var invoices = new Dictionary<string, string>
        {
            ["HUB-1"] = "<FatturaElettronica><FatturaElettronicaBody><DatiGenerali><DatiGeneraliDocumento><Data>2024-05-06</Data><Numero>" + number
                + "</Numero></DatiGeneraliDocumento></DatiGenerali></FatturaElettronicaBody></FatturaElettronica>"
        };
        var hub = new HubLogin("user", "password");
        using (var service = new LocalServer(r =>
        {
            Reply login = hub.Answer(r);
            if (login != null) return login;
            if (r.Key == "POST /fpr2html")
            {
                XElement invoice = XElement.Parse(Encoding.UTF8.GetString(Convert.FromBase64String((string)JObject.Parse(r.Body)["data"])));
                string html = "<div id=\"fattura-elettronica\" class=\"page\">Fattura n. " + (string)invoice.Element("FatturaElettronicaBody").Element("DatiGenerali")
                    .Element("DatiGeneraliDocumento").Element("Numero") + " del " + (string)invoice.Descendants("Data").First() + "</div>";
                return Reply.Json(new JObject { ["html"] = Convert.ToBase64String(Encoding.UTF8.GetBytes(html)) }.ToString());
            }
            if (!hub.Authorized(r)) return HubLogin.Refused();
            string[] path = r.Path.Split('/');
            string xml;
            if (r.Method == "GET" && path.Length == 5 && path[2] == "invoices" && path[4] == "download")
                return invoices.TryGetValue(path[3], out xml) ? Reply.Json(xml) : Reply.Code(404, "{\"message\":\"invoice " + path[3] + " not found\"}");
            return Reply.Code(404);
        }))
        {
            var q = new QUAVEREL.QUAVEREL();
            string errori = "", html = "";
            q.Inizializza(Parameters(service, "password"), ref errori);
            Console.WriteLine("Running: " + q.Running + " " + errori);
            string company = q.GetAlbenixID(taxId, ref errori);
            Console.WriteLine("Company id: " + company);
            string xml = q.GetXML(company, "HUB-1", ref errori);
            Console.WriteLine("Invoice number: " + q.getnumfattura(xml));
            q.GetHTML(xml, 0, true, ref html, ref errori);
            Console.WriteLine("HTML preview: " + html + errori);

            errori = "";
            new QUAVEREL.QUAVEREL().Inizializza(Parameters(service, "wrong"), ref errori);
            Console.WriteLine("Wrong password: " + errori.Split('\n')[0]);
        }
    }

    static QUAVEREL.CInitParameters Parameters(LocalServer service, string password)
    {
        return new QUAVEREL.CInitParameters
        {
            EndPointAuth = service.BaseUrl, EndPointCompanyRegistry = service.BaseUrl, EndPointRead = service.BaseUrl,
            EndPointVediFattura = service.BaseUrl, UserName = "user", Password = password, XAppName = "EXAMPLE", XAppVersion = "1.0"
        };
    }
}
