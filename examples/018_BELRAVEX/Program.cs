// Example: the VB6 caller's part of BELRAVEX.EBCLS_BANKLINKWS (login, upload, status, transactions) against a local
// stand-in of the BankLink services (stubs/LocalServices: HubLogin for the sign-in and registry). The stand-in keeps
// each uploaded file of the company and books one payment transaction per "amount;currency" line of its content.
// Usage: BankLinkExample.exe [taxId] [amount ...]
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Text;
using BELRAVEX;
using LocalServices;
using Newtonsoft.Json.Linq;

class Program
{
    static void Main(string[] args)
    {
        string taxId = args.Length > 0 ? args[0] : "01234567890";
        string[] amounts = args.Length > 1 ? args.Skip(1).ToArray() : new[] { "100.50", "-20" };
        var files = new Dictionary<string, JObject>();
        var hub = new HubLogin("user", "password");
        using (var service = new LocalServer(r =>
        {
            Reply login = hub.Answer(r);
            if (login != null) return login;
            if (!hub.Authorized(r)) return HubLogin.Refused();
            if (r.Key == "POST /v1/banklink/upload/xls")
            {
                var file = JObject.Parse(r.Body);
                file["hubId"] = "FILE-" + (files.Count + 1);
                file["owner"] = r.Headers["X-Item-ID"];
                files[(string)file["hubId"]] = file;
                return Reply.Json(new JObject { ["hubId"] = file["hubId"] }.ToString(), 201);
            }
            if (r.Method == "GET" && r.Path.StartsWith("/v1/banklink/files/"))
            {
                JObject file;
                if (!files.TryGetValue(r.Path.Substring(19), out file)) return Reply.Code(404, "{\"message\":\"file not found\"}");
                return Reply.Json(new JObject
                {
                    ["hubId"] = file["hubId"], ["fileName"] = file["fileName"], ["currentStatusName"] = "UPLOADED",
                    ["status"] = new JObject { ["HUB"] = new JArray(new JObject { ["name"] = "UPLOADED" }) }
                }.ToString());
            }
            if (r.Key == "GET /v1/banklink/paymentTransactions/")
            {
                var list = new JArray();
                foreach (JObject file in files.Values.Where(f => (string)f["owner"] == r.Query["ownerId"]))
                {
                    string[] lines = Encoding.UTF8.GetString(Convert.FromBase64String((string)file["content"])).Split(new[] { '\n' }, StringSplitOptions.RemoveEmptyEntries);
                    for (int i = 0; i < lines.Length; i++)
                        list.Add(new JObject
                        {
                            ["id"] = file["hubId"] + "-" + (i + 1), ["amount"] = decimal.Parse(lines[i].Split(';')[0], CultureInfo.InvariantCulture),
                            ["currency"] = lines[i].Split(';')[1], ["iban"] = file["iban"]
                        });
                }
                return Reply.Json(new JObject { ["_embedded"] = new JObject { ["paymentTransactionEntityList"] = list }, ["page"] = new JObject { ["hasNext"] = false } }.ToString());
            }
            return Reply.Code(404);
        }))
        {
            var req = new LoginRequestDTO { aziendaId = taxId };
            var resp = new LoginResponseDTO();
            string error = "";
            var ws = Client(service, "password");
            ws.Login(ref req, ref resp, ref error);
            Console.WriteLine("Login: " + resp.albenixId + " " + error);
            string content = string.Concat(amounts.Select(a => a + ";EUR\n"));
            string hubId = ws.BankLink_UploadRequest(new BankLinkUploadRequest
            {
                fileName = "pagamenti.xls", content = Convert.ToBase64String(Encoding.UTF8.GetBytes(content)), iban = "IT60X0542811101000000123456"
            });
            var file = new PaymentFileHuidDTO();
            ws.BankLink_GetStatusWithHubId(hubId, ref file);
            Console.WriteLine("Uploaded " + hubId + ": " + file.currentStatusName);
            var all = ws.BankLink_AllPaymentTransactions(new PaymentTransactionsRequestDTO { ownerId = resp.albenixId });
            foreach (PaymentTransactionHuidDTO t in all.OutData)
                Console.WriteLine("Transaction " + t.id + " " + t.amount + " " + t.currency);

            var refused = new LoginResponseDTO();
            Client(service, "wrong").Login(ref req, ref refused, ref error);
            Console.WriteLine("Wrong password: " + error);
        }
    }

    static EBCLS_BANKLINKWS Client(LocalServer service, string password)
    {
        return new EBCLS_BANKLINKWS
        {
            Username = "user", Password = password, Endpoint_login = service.BaseUrl, Endpoint_regV3 = service.BaseUrl,
            Endpoint_b2bread = service.BaseUrl, Endpoint_b2bwrite = service.BaseUrl
        };
    }
}
