// Example: the VB6 caller's part of RALRAREN.CLS_BILANCIWS (login, statement upload, analyses) against a local
// stand-in of the financial-statements services (stubs/LocalServices: HubLogin for the sign-in and registry; the
// statements, for an item the registry gave out, and their analyses are kept here, the analysis period read from
// the XBRL posted).
// Usage: BilanciExample.exe [taxId] [closingDate yyyy-MM-dd]
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.Text.RegularExpressions;
using LocalServices;
using Newtonsoft.Json.Linq;
using RALRAREN;

class Program
{
    static void Main(string[] args)
    {
        string taxId = args.Length > 0 ? args[0] : "01234567890";
        DateTime closing = new DateTime(2023, 12, 31);
        if (args.Length > 1 && !DateTime.TryParse(args[1], out closing))
        {
            Console.WriteLine("Not a closing date (yyyy-MM-dd): " + args[1]);
            return;
        }
        var hub = new HubLogin("user", "password");
        var statements = new List<JObject>();
        using (var service = new LocalServer(r =>
        {
            Reply login = hub.Answer(r);
            if (login != null) return login;
            if (!hub.Authorized(r)) return HubLogin.Refused();
            switch (r.Key)
            {
                case "POST /statements":
                    var st = JObject.Parse(r.Body);
                    if (!hub.Holds((string)st["itemId"]))
                        return Reply.Code(404, "{\"message\":\"no item " + st["itemId"] + "\"}");
                    st["id"] = "STATEMENT-" + (statements.Count + 1);
                    statements.Add(st);
                    return Reply.Json(new JObject { ["id"] = st["id"] }.ToString(), 201);
                case "GET /analyses":
                    var analyses = new JArray();
                    foreach (JObject s in statements.Where(s => (string)s["itemId"] == r.Query["itemId"]))
                    {
                        string xbrl = Encoding.UTF8.GetString(Convert.FromBase64String((string)s["document"]));
                        DateTime start = DateTime.Parse(Regex.Match(xbrl, "<xbrli:startDate>([^<]+)<").Groups[1].Value);
                        DateTime end = DateTime.Parse(Regex.Match(xbrl, "<xbrli:endDate>([^<]+)<").Groups[1].Value);
                        analyses.Add(new JObject
                        {
                            ["id"] = "AN-" + s["id"], ["closingDate"] = end.ToString("yyyy-MM-dd"),
                            ["monthsNumber"] = (end.Year - start.Year) * 12 + end.Month - start.Month + 1, ["dataSource"] = "XBRL"
                        });
                    }
                    return Reply.Json(new JObject { ["analyses"] = analyses }.ToString());
            }
            return Reply.Code(404);
        }))
        {
            var ws = Client(service, "password");
            var login = new LoginRequestDTO { aziendaId = taxId };
            var session = new LoginResponseDTO();
            string error = "";
            ws.Login(ref login, ref session, ref error);
            Console.WriteLine("Login: " + session.albenixId + " " + error);
            if (error != "") return;
            string xbrl = "<xbrli:xbrl><xbrli:period><xbrli:startDate>" + closing.AddYears(-1).AddDays(1).ToString("yyyy-MM-dd") + "</xbrli:startDate><xbrli:endDate>"
                + closing.ToString("yyyy-MM-dd") + "</xbrli:endDate></xbrli:period></xbrli:xbrl>";
            var ins = new FinStatInsRequestDTO { itemId = session.albenixId, transmitterId = "T1", document = Convert.ToBase64String(Encoding.UTF8.GetBytes(xbrl)) };
            var insResp = new FinStatInsResponseDTO();
            ws.FinStatementInsert(ref ins, ref insResp, ref error);
            Console.WriteLine("Statement: " + insResp.id + " " + error);
            var req = new AnalysesRequestDTO { itemId = session.albenixId };
            foreach (AnalysesResponse a in ws.Analyses(ref req, ref error).OutData)
                Console.WriteLine("Analysis " + a.id + " closed " + a.closingDate + " (" + a.monthsNumber + " months)");

            var refused = new LoginResponseDTO();
            error = "";
            Client(service, "wrong").Login(ref login, ref refused, ref error);
            Console.WriteLine("Wrong password: " + error);
        }
    }

    static CLS_BILANCIWS Client(LocalServer service, string password)
    {
        return new CLS_BILANCIWS
        {
            Username = "user", Password = password, Endpoint_login = service.BaseUrl, Endpoint_regV3 = service.BaseUrl,
            Endpoint_upload = service.BaseUrl + "/statements", Endpoint_analyses = service.BaseUrl + "/analyses"
        };
    }
}
