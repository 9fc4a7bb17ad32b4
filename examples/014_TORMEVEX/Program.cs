// Example: the VB6 caller's part of TORMEVEX.CLSCO_QRCODEADE against a local stand-in of the QR-code
// service (TORMEVEX_INVOICEQR_URI points the component at it).
using System;
using Rest.Tests;
using TORMEVEX;

class Program
{
    static void Main()
    {
        using (var service = new LocalServer(r => r.Path.EndsWith("/QRCodeADE__getLastQRCode")
            ? Reply.Json("{\"Id\":\"1\",\"IdDevice\":\"CASSA01\",\"BusinessName\":\"Rossi srl\",\"VatNumber\":\"01234567890\",\"SDICode\":\"ABC1234\"}")
            : Reply.Code(404)))
        {
            Environment.SetEnvironmentVariable("TORMEVEX_INVOICEQR_URI", service.BaseUrl + "/invoiceqrserver");
            var qr = new CLSCO_QRCODEADE();
            bool notFound = false;
            CLSCO_LETTURA lettura = null;
            qr.GetLastQRCode("CASSA01", ref notFound, ref lettura);
            Console.WriteLine(notFound ? "No QR code read" : "Customer: " + lettura.BusinessName + " VAT " + lettura.VatNumber + " SDI " + lettura.SDICode);
        }
    }
}
