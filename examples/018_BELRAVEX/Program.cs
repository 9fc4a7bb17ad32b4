// Example: the VB6 caller's part of BELRAVEX.EBCLS_BANKLINKWS (login, upload, status, transactions)
// against a local stand-in of the BankLink services.
using System;
using BELRAVEX;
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
                case "POST /v2/tokens": return Reply.Json("{\"accessToken\":\"v2\"}");
                case "POST /v3/tokens": return Reply.Json("{\"accessToken\":\"v3\",\"refreshToken\":\"r\"}");
                case "GET /v3/items/": return Reply.Json("{\"totalItems\":1,\"items\":[{\"item\":{\"base\":{\"id\":\"COMPANY-1\"}}}]}");
                case "POST /v1/banklink/upload/xls": return Reply.Json("{\"hubId\":\"FILE-1\"}", 201);
                case "GET /v1/banklink/files/FILE-1": return Reply.Json("{\"hubId\":\"FILE-1\",\"currentStatusName\":\"UPLOADED\",\"status\":{\"HUB\":[{\"name\":\"UPLOADED\"}]}}");
                case "GET /v1/banklink/paymentTransactions/":
                    return Reply.Json("{\"_embedded\":{\"paymentTransactionEntityList\":[{\"id\":\"T1\",\"amount\":100.5,\"currency\":\"EUR\"}]},\"page\":{\"hasNext\":false}}");
            }
            return Reply.Code(404);
        }))
        {
            var ws = new EBCLS_BANKLINKWS
            {
                Username = "user", Password = "password", Endpoint_login = service.BaseUrl, Endpoint_regV3 = service.BaseUrl,
                Endpoint_b2bread = service.BaseUrl, Endpoint_b2bwrite = service.BaseUrl
            };
            var req = new LoginRequestDTO { aziendaId = "01234567890" };
            var resp = new LoginResponseDTO();
            string error = "";
            ws.Login(ref req, ref resp, ref error);
            Console.WriteLine("Login: " + resp.albenixId + " " + error);
            string hubId = ws.BankLink_UploadRequest(new BankLinkUploadRequest { fileName = "pagamenti.xls", content = "QUJD", iban = "IT60X0542811101000000123456" });
            var file = new PaymentFileHuidDTO();
            ws.BankLink_GetStatusWithHubId(hubId, ref file);
            Console.WriteLine("Uploaded " + hubId + ": " + file.currentStatusName);
            var all = ws.BankLink_AllPaymentTransactions(new PaymentTransactionsRequestDTO { ownerId = resp.albenixId });
            foreach (PaymentTransactionHuidDTO t in all.OutData)
                Console.WriteLine("Transaction " + t.id + " " + t.amount + " " + t.currency);
        }
    }
}
