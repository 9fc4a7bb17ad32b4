// Example: the VB6 caller's part of RALRAREN.CLS_BILANCIWS (login, statement upload, analyses)
// against a local stand-in of the financial-statements services.
using System;
using RALRAREN;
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
                case "GET /v3/items/": return Reply.Json("{\"items\":[{\"item\":{\"base\":{\"id\":\"COMPANY-1\"}}}]}");
                case "POST /statements": return Reply.Json("{\"id\":\"STATEMENT-1\"}", 201);
                case "GET /analyses": return Reply.Json("{\"analyses\":[{\"id\":\"AN-1\",\"closingDate\":\"2023-12-31\",\"monthsNumber\":12,\"dataSource\":\"XBRL\"}]}");
            }
            return Reply.Code(404);
        }))
        {
            var ws = new CLS_BILANCIWS
            {
                Username = "user", Password = "password", Endpoint_login = service.BaseUrl, Endpoint_regV3 = service.BaseUrl,
                Endpoint_upload = service.BaseUrl + "/statements", Endpoint_analyses = service.BaseUrl + "/analyses"
            };
            var login = new LoginRequestDTO { aziendaId = "01234567890" };
            var session = new LoginResponseDTO();
            string error = "";
            ws.Login(ref login, ref session, ref error);
            Console.WriteLine("Login: " + session.albenixId + " " + error);
            var ins = new FinStatInsRequestDTO { itemId = session.albenixId, transmitterId = "T1", document = "PHhicmwvPg==" };
            var insResp = new FinStatInsResponseDTO();
            ws.FinStatementInsert(ref ins, ref insResp, ref error);
            Console.WriteLine("Statement: " + insResp.id + " " + error);
            var req = new AnalysesRequestDTO { itemId = session.albenixId };
            foreach (AnalysesResponse a in ws.Analyses(ref req, ref error).OutData)
                Console.WriteLine("Analysis " + a.id + " closed " + a.closingDate + " (" + a.monthsNumber + " months)");
        }
    }
}
