// Example: the VB6 caller's part of GARLEREL.PELLATEC_NSOWS (login, order list, download,
// HTML view) against a local stand-in of the NSO hub.
using System;
using System.Text;
using GARLEREL;
using Rest.Tests;

class Program
{
    static void Main()
    {
        using (var service = new LocalServer(r =>
        {
            switch (r.Key)
            {
                case "POST /v2/nonces": return Reply.Json("{\"nonce\":\"n\"}");
                case "POST /v2/tokens": return Reply.Json("{\"accessToken\":\"token-1\"}");
                case "GET /v1/orders":
                    return Reply.Json("{\"_embedded\":{\"orderList\":[{\"hubId\":\"ORD-HUB-1\",\"order\":{\"orderDetail\":{\"id\":\"PO-77\",\"issuedAt\":\"2024-05-06\",\"endpointId\":\"0201:UFABCD\"}}}]},\"page\":{\"hasNext\":false}}");
                case "GET /v1/orders/ORD-HUB-1": return Reply.Json("{\"hubId\":\"ORD-HUB-1\",\"order\":{\"orderDetail\":{\"id\":\"PO-77\",\"issuedAt\":\"2024-05-06\"}}}");
                case "GET /v1/orders/ORD-HUB-1/download": return new Reply { Body = "<Order><ID>PO-77</ID></Order>", ContentType = "application/xml" };
                case "POST /v1/transformations/order2html": return Reply.Json("{\"dataout\":\"" + Convert.ToBase64String(Encoding.UTF8.GetBytes("<html>PO-77</html>")) + "\"}");
            }
            return Reply.Code(404);
        }))
        {
            var nso = new PELLATEC_NSOWS
            {
                Username = "user", Password = "password",
                ConfigXML = "<config><endpoint name=\"NSO_AUTH\" url=\"" + service.BaseUrl + "\"/><endpoint name=\"NSO_READ\" url=\"" + service.BaseUrl
                    + "\"/><endpoint name=\"NSO_TRANSFORMATION\" url=\"" + service.BaseUrl + "\"/></config>"
            };
            string version = "", token = "", error = "", html = "";
            nso.Login(ref version, ref token, ref error);
            var list = new PELLATEC_COLLECTIONS();
            nso.ListOrders("0201:UFABCD", DateTime.Today.AddDays(-30), ref list, ref error);
            for (int i = 0; i < list.RecordCount(); i++)
            {
                var doc = (PELLATEC_NSODOCUMENTO)list[i];
                Console.WriteLine("Order " + doc.FileDocNum + " of " + doc.FileDocData.ToShortDateString() + " hub " + doc.HubId);
                var downloaded = new PELLATEC_COLLECTIONS();
                nso.DownloadOrders(doc.HubId, ref downloaded, ref error);
                string xml = ((PELLATEC_NSODOCUMENTO)downloaded[0]).Content;
                nso.TrasformOrder2HTML(xml, ref html, ref error);
                Console.WriteLine("  " + xml + " -> " + html + " " + error);
            }
            nso.Terminate();
        }
    }
}
