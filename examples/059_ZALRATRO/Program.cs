// Example: the VB6 caller's part of ZALRATRO.PELLATEC_B2B_FESEMPLIF against a local stand-in of the
// conversion service: it answers the ordinary invoice (FatturaElettronica, FPR12) with the sender's, the buyer's and
// the lines' data of the simplified one (FSM10) posted, and refuses a body that is not a simplified invoice, as once
// with the ordinary invoice sent back.
// Usage: ConvertiFatturaExample.exe simplifiedInvoice.xml
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Xml.Linq;
using Newtonsoft.Json.Linq;
using LocalServices;
using ZALRATRO;

class Program
{
    static readonly string[] Simplified = { "TD07", "TD08", "TD09" }, Ordinary = { "TD01", "TD04", "TD05" };

    static string Amount(decimal value)
    {
        return value.ToString("0.00", CultureInfo.InvariantCulture);
    }

    /// <summary>The name elements of a subject (Anagrafica).</summary>
    static IEnumerable<XElement> Names(XElement subject)
    {
        return subject?.Elements().Where(e => e.Name == "Denominazione" || e.Name == "Nome" || e.Name == "Cognome");
    }

    /// <summary>The ordinary invoice of a simplified one; null for any other document.</summary>
    static XElement ToOrdinary(XElement fsm)
    {
        XElement header = fsm.Element("FatturaElettronicaHeader"), body = fsm.Element("FatturaElettronicaBody");
        if (fsm.Name.LocalName != "FatturaElettronicaSemplificata" || (string)fsm.Attribute("versione") != "FSM10" || header == null || body == null)
            return null;
        XElement seller = header.Element("CedentePrestatore"), buyer = header.Element("CessionarioCommittente");
        XElement ids = buyer?.Element("IdentificativiFiscali"), others = buyer?.Element("AltriDatiIdentificativi");
        XElement trasmissione = new XElement(header.Element("DatiTrasmissione"));
        trasmissione.SetElementValue("FormatoTrasmissione", "FPR12");
        XElement documento = new XElement(body.Element("DatiGenerali").Element("DatiGeneraliDocumento"));
        documento.SetElementValue("TipoDocumento", Ordinary[Math.Max(0, Array.IndexOf(Simplified, (string)documento.Element("TipoDocumento")))]);
        // Each line: the amount holds the VAT, given as the tax or as the rate.
        var lines = body.Elements("DatiBeniServizi").Select((l, i) =>
        {
            decimal importo = (decimal)l.Element("Importo");
            decimal? aliquota = (decimal?)l.Element("DatiIVA")?.Element("Aliquota");
            decimal imposta = (decimal?)l.Element("DatiIVA")?.Element("Imposta") ?? Math.Round(importo * aliquota.Value / (100 + aliquota.Value), 2);
            decimal imponibile = importo - imposta;
            return new { Numero = i + 1, Descrizione = (string)l.Element("Descrizione"), Imponibile = imponibile, Imposta = imposta, Natura = (string)l.Element("Natura"),
                Aliquota = aliquota ?? (imponibile == 0 ? 0 : Math.Round(imposta * 100 / imponibile, 2)) };
        }).ToList();
        XNamespace p = "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2";
        return new XElement(p + "FatturaElettronica", new XAttribute(XNamespace.Xmlns + "p", p), new XAttribute("versione", "FPR12"),
            new XElement("FatturaElettronicaHeader", trasmissione,
                new XElement("CedentePrestatore",
                    new XElement("DatiAnagrafici", seller.Element("IdFiscaleIVA"), seller.Element("CodiceFiscale"),
                        new XElement("Anagrafica", Names(seller)),
                        seller.Element("RegimeFiscale")),
                    seller.Element("Sede")),
                buyer == null ? null : new XElement("CessionarioCommittente",
                    new XElement("DatiAnagrafici", ids?.Elements(),
                        new XElement("Anagrafica", Names(others))),
                    others?.Element("Sede"))),
            new XElement("FatturaElettronicaBody",
                new XElement("DatiGenerali", documento),
                new XElement("DatiBeniServizi",
                    lines.Select(l => new XElement("DettaglioLinee", new XElement("NumeroLinea", l.Numero), new XElement("Descrizione", l.Descrizione),
                        new XElement("PrezzoUnitario", Amount(l.Imponibile)), new XElement("PrezzoTotale", Amount(l.Imponibile)),
                        new XElement("AliquotaIVA", Amount(l.Aliquota)), l.Natura == null ? null : new XElement("Natura", l.Natura))),
                    lines.GroupBy(l => new { l.Aliquota, l.Natura }).Select(g => new XElement("DatiRiepilogo", new XElement("AliquotaIVA", Amount(g.Key.Aliquota)),
                        g.Key.Natura == null ? null : new XElement("Natura", g.Key.Natura),
                        new XElement("ImponibileImporto", Amount(g.Sum(l => l.Imponibile))), new XElement("Imposta", Amount(g.Sum(l => l.Imposta))))))));
    }

    static void Main(string[] args)
    {
        if (args.Length < 1)
        {
            Console.WriteLine("Usage: ConvertiFatturaExample.exe simplifiedInvoice.xml");
            return;
        }
        using (var service = new LocalServer(r =>
        {
            if (r.Key != "POST /agyoes/VFSM10toVFPR12")
                return Reply.Code(404);
            XElement ordinaria;
            try
            {
                ordinaria = ToOrdinary(XElement.Parse((string)JObject.Parse(r.Body)["xml"]));
            }
            catch (Exception)
            {
                ordinaria = null;
            }
            return ordinaria == null ? Reply.Json("{\"error\":\"not a simplified invoice (FSM10)\"}", 400)
                : Reply.Json(new JObject { ["xml"] = ordinaria.ToString() }.ToString());
        }))
        {
            var b2b = new PELLATEC_B2B_FESEMPLIF
            {
                Username = "user",
                Password = "password",
                ConfigXML = "<config><endpoint name=\"B2B_SEMPLIFICATA\" url=\"" + service.BaseUrl + "\"/></config>"
            };
            string ordinaria = "", error = "";
            b2b.ConvertiFattura(File.ReadAllText(args[0]), ref ordinaria, ref error);
            Console.WriteLine(error == "" ? "Ordinary invoice:\n" + ordinaria : "Error: " + error);
            if (error != "")
                return;
            string again = "";
            b2b.ConvertiFattura(ordinaria, ref again, ref error);
            Console.WriteLine("The ordinary invoice sent back: " + error);
        }
    }
}
