// Example: the VB6 caller's part of TORMEVEX.CLSCO_QRCODEADE against a local stand-in of the QR-code service
// (TORMEVEX_INVOICEQR_URI points the component at it). The stand-in keeps the readings its devices sent (here one,
// from the arguments), checks the application token and answers the last reading of the device asked, or 404.
// Usage: QrCodeExample.exe [device] [vatNumber] [businessName]
using System;
using System.Collections.Generic;
using System.Linq;
using LocalServices;
using Newtonsoft.Json.Linq;
using TORMEVEX;

class Program
{
    static void Main(string[] args)
    {
        string device = args.Length > 0 ? args[0] : "CASSA01";
        var readings = new List<JObject>
        {
            new JObject
            {
                ["Id"] = "1", ["IdDevice"] = device, ["VatNumber"] = args.Length > 1 ? args[1] : "01234567890",
                ["BusinessName"] = args.Length > 2 ? args[2] : "Rossi srl", ["TimeStampAcquisition"] = DateTime.Now.ToString("s")
            }
        };
        using (var service = new LocalServer(r =>
        {
            if (r.Key != "POST /invoiceqrserver/QRCodeADE__getLastQRCode") return Reply.Code(404);
            if (string.IsNullOrEmpty(r.Headers["AppToken"])) return Reply.Code(401, "{\"message\":\"AppToken missing\"}");
            string asked = (string)JObject.Parse(r.Body)["IdDevice"];
            JObject last = readings.LastOrDefault(x => (string)x["IdDevice"] == asked);
            return last == null ? Reply.Code(404, "{\"message\":\"no reading for " + asked + "\"}") : Reply.Json(last.ToString());
        }))
        {
            Environment.SetEnvironmentVariable("TORMEVEX_INVOICEQR_URI", service.BaseUrl + "/invoiceqrserver");
            foreach (string id in new[] { device, device + "-OTHER" })
            {
                bool notFound = false;
                CLSCO_LETTURA lettura = null;
                new CLSCO_QRCODEADE().GetLastQRCode(id, ref notFound, ref lettura);
                Console.WriteLine(id + ": " + (notFound ? "no QR code read" : "customer " + lettura.BusinessName + " VAT " + lettura.VatNumber + " read at " + lettura.TimeStampAcquisition));
            }
        }
    }
}
