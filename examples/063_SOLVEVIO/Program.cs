// Example: the VB6 caller's part of SOLVEVIO.CWSCaller (login, upload for signature, status,
// download) against a local stand-in of the signature hub.
using System;
using Rest.Tests;
using SOLVEVIO;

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
                case "GET /v3/items/": return Reply.Json("{\"items\":[{\"item\":{\"base\":{\"id\":\"COMPANY-1\"}}}]}");
                case "POST /v1/rpc/upload/async": return Reply.Json("{\"hubId\":\"DOC-1\"}", 202);
                case "POST /v1/jobs/start": return Reply.Json("{}");
                case "GET /v1/documents/DOC-1": return Reply.Json("{\"documentStatus\":{\"code\":\"SIGNED\"}}");
                case "GET /v1/documents/DOC-1/download/file": return new Reply { Body = "%PDF-signed", ContentType = "application/pdf" };
            }
            return Reply.Code(404);
        }))
        {
            var caller = new CWSCaller();
            string errori = "";
            caller.Initialize(new CWSCallerInitParameters
            {
                EndPointAuth = service.BaseUrl, EndPointRegistry = service.BaseUrl, EndPointRead = service.BaseUrl, EndPointWrite = service.BaseUrl,
                UserName = "user", Password = "password", CompanyCF = "01234567890", XAppName = "EXAMPLE", UserAgent = "EXAMPLE"
            }, ref errori);
            Console.WriteLine("Token: " + caller.Token + " " + errori);
            string hubId = caller.SignDocumentAsync(new UploadRequestDTO { fileName = "contratto.pdf", fileContent = "JVBERg==" }, ref errori);
            Console.WriteLine("Document " + hubId + ": " + caller.DocumentStatus(hubId, ref errori));
            object content = null;
            caller.DownloadFile(hubId, true, ref content, ref errori);
            Console.WriteLine("Signed file: " + ((byte[])content).Length + " bytes " + errori);
            caller.Dispose();
        }
    }
}
