// Example: the VB6 caller's part of SOLVEVIO.CWSCaller (login, upload for signature, status, download) against a
// local stand-in of the signature hub (stubs/LocalServices: HubLogin for the sign-in and registry). The stand-in keeps
// each document uploaded, signs it when its job starts (the content followed by a signature line with its SHA-256)
// and gives back the original or the signed version.
// Usage: SignatureHubExample.exe [taxId] [file]
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Security.Cryptography;
using System.Text;
using LocalServices;
using Newtonsoft.Json.Linq;
using SOLVEVIO;

class Program
{
    class Document { public string Status; public byte[] Content; public byte[] Signed; }

    static void Main(string[] args)
    {
        string taxId = args.Length > 0 ? args[0] : "01234567890";
        byte[] file = args.Length > 1 ? File.ReadAllBytes(args[1]) : Encoding.ASCII.GetBytes("%PDF-1.4 contratto di fornitura");
        var documents = new Dictionary<string, Document>();
        var hub = new HubLogin("user", "password");
        using (var service = new LocalServer(r =>
        {
            Reply login = hub.Answer(r);
            if (login != null) return login;
            if (!hub.Authorized(r)) return HubLogin.Refused();
            if (r.Key == "POST /v1/rpc/upload/async")
            {
                string hubId = "DOC-" + (documents.Count + 1);
                documents[hubId] = new Document { Status = "UPLOADED", Content = Convert.FromBase64String((string)JObject.Parse(r.Body)["fileContent"]) };
                return Reply.Json(new JObject { ["hubId"] = hubId }.ToString(), 202);
            }
            Document doc;
            if (r.Key == "POST /v1/jobs/start")
            {
                if (!documents.TryGetValue((string)JObject.Parse(r.Body)["hubId"] ?? "", out doc)) return Reply.Code(404);
                string hash = string.Concat(SHA256.Create().ComputeHash(doc.Content).Select(b => b.ToString("x2")));
                doc.Signed = doc.Content.Concat(Encoding.ASCII.GetBytes("\n%signed sha256=" + hash + "\n")).ToArray();
                doc.Status = "SIGNED";
                return Reply.Json("{}");
            }
            string[] path = r.Path.Split('/');
            if (r.Method != "GET" || path.Length < 4 || path[2] != "documents" || !documents.TryGetValue(path[3], out doc)) return Reply.Code(404);
            if (path.Length == 4)
                return Reply.Json(new JObject { ["documentStatus"] = new JObject { ["code"] = doc.Status } }.ToString());
            byte[] content = r.Query["signed"] == "true" ? doc.Signed : doc.Content;
            return content == null ? Reply.Code(409, "{\"message\":\"not signed yet\"}") : new Reply { Bytes = content, ContentType = "application/pdf" };
        }))
        {
            var caller = new CWSCaller();
            string errori = "";
            caller.Initialize(Parameters(service, taxId, "password"), ref errori);
            Console.WriteLine("Logged in for " + taxId + " " + errori);
            string hubId = caller.SignDocumentAsync(new UploadRequestDTO { fileName = "contratto.pdf", fileContent = Convert.ToBase64String(file) }, ref errori);
            Console.WriteLine("Document " + hubId + ": " + caller.DocumentStatus(hubId, ref errori));
            object content = null;
            caller.DownloadFile(hubId, true, ref content, ref errori);
            byte[] signed = (byte[])content;
            Console.WriteLine("Signed file: " + signed.Length + " bytes (" + file.Length + " sent), " + Encoding.ASCII.GetString(signed, file.Length, signed.Length - file.Length).Trim() + " " + errori);
            caller.Dispose();

            errori = "";
            new CWSCaller().Initialize(Parameters(service, taxId, "wrong"), ref errori);
            Console.WriteLine("Wrong password: " + errori.Split('\n')[0]);
        }
    }

    static CWSCallerInitParameters Parameters(LocalServer service, string taxId, string password)
    {
        return new CWSCallerInitParameters
        {
            EndPointAuth = service.BaseUrl, EndPointRegistry = service.BaseUrl, EndPointRead = service.BaseUrl, EndPointWrite = service.BaseUrl,
            UserName = "user", Password = password, CompanyCF = taxId, XAppName = "EXAMPLE", UserAgent = "EXAMPLE"
        };
    }
}
