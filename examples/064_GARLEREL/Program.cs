// Example: the VB6 caller's part of GARLEREL.PELLATEC_NSOWS (login, order list, download, HTML view) against a local
// stand-in of the NSO hub (stubs/LocalServices: HubLogin for the sign-in). The stand-in keeps the orders received for
// each recipient (here the ones named in the arguments), lists those of the recipient asked since the time asked, and
// renders the HTML view from the order XML posted.
// Usage: NsoOrdersExample.exe [recipientId] [orderId ...]
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.Xml.Linq;
using GARLEREL;
using LocalServices;
using Newtonsoft.Json.Linq;

class Program
{
    class Order { public string HubId, Recipient, Id; public DateTime IssuedAt; public string Xml; }

    static void Main(string[] args)
    {
        string recipient = args.Length > 0 ? args[0] : "0201:UFABCD";
        string[] ids = args.Length > 1 ? args.Skip(1).ToArray() : new[] { "PO-77", "PO-78" };
        var orders = ids.Select((id, i) => new Order
        {
            HubId = "ORD-HUB-" + (i + 1), Recipient = recipient, Id = id, IssuedAt = DateTime.Today.AddDays(-i),
            Xml = "<Order><ID>" + id + "</ID><IssueDate>" + DateTime.Today.AddDays(-i).ToString("yyyy-MM-dd") + "</IssueDate></Order>"
        }).ToList();
        var hub = new HubLogin("user", "password");
        using (var service = new LocalServer(r =>
        {
            Reply login = hub.Answer(r);
            if (login != null) return login;
            if (!hub.Authorized(r)) return HubLogin.Refused();
            if (r.Key == "POST /v1/transformations/order2html")
            {
                XElement order = XElement.Parse(Encoding.UTF8.GetString(Convert.FromBase64String((string)JObject.Parse(r.Body)["datain"])));
                string html = "<html><body>Ordine " + (string)order.Element("ID") + " del " + (string)order.Element("IssueDate") + "</body></html>";
                return Reply.Json(new JObject { ["dataout"] = Convert.ToBase64String(Encoding.UTF8.GetBytes(html)) }.ToString());
            }
            if (r.Key == "GET /v1/orders")
            {
                DateTime since = new DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc).AddMilliseconds(long.Parse(r.Query["lastTimestampFrom"])).ToLocalTime();
                var list = orders.Where(o => o.Recipient == r.Query["ownerId"] && o.IssuedAt >= since).Select(Json);
                return Reply.Json(new JObject { ["_embedded"] = new JObject { ["orderList"] = new JArray(list) }, ["page"] = new JObject { ["hasNext"] = false } }.ToString());
            }
            string[] path = r.Path.Split('/');
            Order found = path.Length >= 4 && path[2] == "orders" ? orders.FirstOrDefault(o => o.HubId == path[3]) : null;
            if (r.Method != "GET" || found == null) return Reply.Code(404);
            return path.Length == 4 ? Reply.Json(Json(found).ToString()) : new Reply { Body = found.Xml, ContentType = "application/xml" };
        }))
        {
            var nso = Client(service, "password");
            string version = "", token = "", error = "", html = "";
            nso.Login(ref version, ref token, ref error);
            var list = new PELLATEC_COLLECTIONS();
            nso.ListOrders(recipient, DateTime.Today.AddDays(-30), ref list, ref error);
            Console.WriteLine(list.RecordCount() + " orders for " + recipient + " " + error);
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

            Client(service, "wrong").Login(ref version, ref token, ref error);
            Console.WriteLine("Wrong password: " + error);
        }
    }

    static JObject Json(Order o)
    {
        return new JObject
        {
            ["hubId"] = o.HubId,
            ["order"] = new JObject { ["orderDetail"] = new JObject { ["id"] = o.Id, ["issuedAt"] = o.IssuedAt.ToString("yyyy-MM-dd"), ["endpointId"] = o.Recipient } }
        };
    }

    static PELLATEC_NSOWS Client(LocalServer service, string password)
    {
        return new PELLATEC_NSOWS
        {
            Username = "user", Password = password,
            ConfigXML = "<config><endpoint name=\"NSO_AUTH\" url=\"" + service.BaseUrl + "\"/><endpoint name=\"NSO_READ\" url=\"" + service.BaseUrl
                + "\"/><endpoint name=\"NSO_TRANSFORMATION\" url=\"" + service.BaseUrl + "\"/></config>"
        };
    }
}
