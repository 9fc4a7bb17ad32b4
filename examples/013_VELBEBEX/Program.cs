// Example: the VB6 caller's part of VELBEBEX.CLS_INVTRADWS (login, overview, traded invoices)
// against a local stand-in of the traded-invoices services.
using System;
using Rest.Tests;
using VELBEBEX;

class Program
{
    static void Main()
    {
        using (var service = new LocalServer(r =>
        {
            switch (r.Key)
            {
                case "POST /v2/nonces": return Reply.Json("{\"nonce\":\"n\"}");
                case "POST /v2/tokens": return Reply.Json("{\"accessToken\":\"v2\"}");
                case "POST /v3/tokens": return Reply.Json("{\"accessToken\":\"v3\"}");
                case "GET /v1/overview": return Reply.Json("{\"tradedInvoices\":1,\"tradedAmount\":\"120.50\"}");
                case "GET /v1/traded-invoices":
                    return Reply.Json("{\"items\":[{\"result\":{\"id\":\"I1\",\"amount\":\"120.50\",\"documentNumber\":\"FT/1\",\"status\":\"PAID\",\"customer\":{\"name\":\"Beta spa\"}}}],"
                        + "\"pageInfo\":{\"hasNextPage\":false,\"endCursor\":\"\"},\"totalRows\":1}");
            }
            return Reply.Code(404);
        }))
        {
            var ws = new CLS_INVTRADWS { Username = "user", Password = "password", Endpoint_login = service.BaseUrl, Endpoint_read = service.BaseUrl };
            string version = "", token = "", error = "";
            ws.Login_cf(ref version, ref token, ref error);
            var ovReq = new OverviewRequestDTO { supplierAlbenixId = "SUP-1" };
            var ov = new OverviewResponseDTO();
            ws.Overview(ref ovReq, ref ov, ref error);
            Console.WriteLine("Traded invoices: " + ov.tradedInvoices + " for " + ov.tradedAmount + " " + error);
            var req = new TradedInvoicesRequestDTO { supplierAlbenixId = "SUP-1", first = "50" };
            foreach (TradedInvoicesResponse row in ws.TradedInvoices(ref req, ref error).OutData)
                Console.WriteLine(row.result_documentNumber + " " + row.result_customer_name + " " + row.result_amount + " " + row.result_status);
        }
    }
}
