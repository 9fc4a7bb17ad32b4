// Example: the VB6 caller's part of VELBEBEX.CLS_INVTRADWS (login, overview, traded invoices) against a local
// stand-in of the traded-invoices services (stubs/LocalServices: HubLogin for the sign-in and registry). The stand-in
// holds the traded invoices of the supplier, one per customer:amount argument, and sums and pages them as asked.
// Usage: TradedInvoicesExample.exe [taxId] [customer:amount ...]
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using LocalServices;
using Newtonsoft.Json.Linq;
using VELBEBEX;

class Program
{
    static void Main(string[] args)
    {
        string taxId = args.Length > 0 ? args[0] : "01234567890";
        string[] sold = args.Length > 1 ? args.Skip(1).ToArray() : new[] { "Beta spa:120.50", "Gamma srl:80" };
        var invoices = sold.Select((s, i) => new JObject
        {
            ["supplier"] = HubLogin.CompanyId(taxId), ["id"] = "I" + (i + 1), ["documentNumber"] = "FT/" + (i + 1), ["status"] = "PAID",
            ["amount"] = decimal.Parse(s.Split(':')[1], CultureInfo.InvariantCulture).ToString("0.00", CultureInfo.InvariantCulture),
            ["customer"] = new JObject { ["name"] = s.Split(':')[0] }
        }).ToList();
        var hub = new HubLogin("user", "password");
        using (var service = new LocalServer(r =>
        {
            Reply login = hub.Answer(r);
            if (login != null) return login;
            if (!hub.Authorized(r)) return HubLogin.Refused();
            List<JObject> mine = invoices.Where(i => (string)i["supplier"] == r.Query["supplierAlbenixId"]).ToList();
            switch (r.Key)
            {
                case "GET /v1/overview":
                    return Reply.Json(new JObject
                    {
                        ["tradedInvoices"] = mine.Count,
                        ["tradedAmount"] = mine.Sum(i => decimal.Parse((string)i["amount"], CultureInfo.InvariantCulture)).ToString("0.00", CultureInfo.InvariantCulture)
                    }.ToString());
                case "GET /v1/traded-invoices":
                    int after = int.Parse(r.Query["after"] ?? "0"), first = int.Parse(r.Query["first"] ?? "50");
                    var page = mine.Skip(after).Take(first).Select(i => new JObject { ["result"] = i });
                    return Reply.Json(new JObject
                    {
                        ["items"] = new JArray(page), ["totalRows"] = mine.Count,
                        ["pageInfo"] = new JObject { ["hasNextPage"] = after + first < mine.Count, ["endCursor"] = (after + first).ToString() }
                    }.ToString());
            }
            return Reply.Code(404);
        }))
        {
            var req = new LoginRequestDTO { aziendaId = taxId };
            var session = new LoginResponseDTO();
            string error = "";
            var ws = Client(service, "password");
            ws.Login(ref req, ref session, ref error);
            Console.WriteLine("Login: " + session.albenixId + " " + error);
            var ovReq = new OverviewRequestDTO { supplierAlbenixId = session.albenixId };
            var ov = new OverviewResponseDTO();
            ws.Overview(ref ovReq, ref ov, ref error);
            Console.WriteLine("Traded invoices: " + ov.tradedInvoices + " for " + ov.tradedAmount + " " + error);
            var list = new TradedInvoicesRequestDTO { supplierAlbenixId = session.albenixId, first = "50" };
            foreach (TradedInvoicesResponse row in ws.TradedInvoices(ref list, ref error).OutData)
                Console.WriteLine(row.result_documentNumber + " " + row.result_customer_name + " " + row.result_amount + " " + row.result_status);

            var refused = new LoginResponseDTO();
            Client(service, "wrong").Login(ref req, ref refused, ref error);
            Console.WriteLine("Wrong password: " + error);
        }
    }

    static CLS_INVTRADWS Client(LocalServer service, string password)
    {
        return new CLS_INVTRADWS { Username = "user", Password = password, Endpoint_login = service.BaseUrl, Endpoint_regV3 = service.BaseUrl, Endpoint_read = service.BaseUrl };
    }
}
