// Stand-in (not the product's service) of the EasyCRM web API that 043_DorviTia (through 166's EasyLink client) calls,
// for its example: a FakeHttpServer on the address given (DorviTia.dll.config's WebServiceAddress). Every call must
// carry its API key (Crm-ApiKey), else 401. Auth/Me answers the key's user; Accounts/Search pages its users;
// Companies (POST) creates a company with a new id and the time of the change; Companies/Search pages the companies
// changed since the time of the $filter, newest first, cut to the $select fields.
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text.RegularExpressions;
using Newtonsoft.Json.Linq;

namespace LocalServices
{
    public sealed class EasyCrmService : IDisposable
    {
        private readonly FakeHttpServer server;
        private readonly string apiKey;
        public readonly List<JObject> Users = new List<JObject>();
        public readonly List<JObject> Companies = new List<JObject>();

        public EasyCrmService(Uri address, string apiKey)
        {
            this.apiKey = apiKey;
            server = new FakeHttpServer(address.Port) { Handler = Answer };
        }

        private FakeHttpServer.Reply Answer(FakeHttpServer.Request r)
        {
            if (r.Headers["Crm-ApiKey"] != apiKey)
                return new FakeHttpServer.Reply(401, "{\"message\":\"API key not valid\"}");
            string path = r.PathAndQuery.Split('?')[0];
            int skip = int.Parse(r.Query("$skip") ?? "0"), top = int.Parse(r.Query("$top") ?? "100");
            switch (r.Method + " " + path)
            {
                case "GET /api/latest/Auth/Me":
                    return new FakeHttpServer.Reply(200, (Users.FirstOrDefault() ?? new JObject()).ToString());
                case "GET /api/latest/Accounts/Search":
                    return new FakeHttpServer.Reply(200, new JArray(Users.Skip(skip).Take(top)).ToString());
                case "POST /api/latest/Companies":
                    JObject company = JObject.Parse(r.Body);
                    company["id"] = Companies.Count + 1;
                    company["lastModifiedDate"] = DateTime.UtcNow.ToString("s");
                    Companies.Add(company);
                    return new FakeHttpServer.Reply(200, company["id"].ToString());
                case "GET /api/latest/Companies/Search":
                    DateTime since = DateTime.Parse(Regex.Match(r.Query("$filter") ?? "", "lastModifiedDate ge (\\S+)").Groups[1].Value).ToUniversalTime();
                    string[] select = (r.Query("$select") ?? "").Split(new[] { ',' }, StringSplitOptions.RemoveEmptyEntries);
                    var page = Companies.Where(c => DateTime.Parse((string)c["lastModifiedDate"]) >= since)
                        .OrderByDescending(c => (string)c["lastModifiedDate"]).Skip(skip).Take(top)
                        .Select(c => select.Length == 0 ? c : new JObject(c.Properties().Where(p => select.Contains(p.Name))));
                    return new FakeHttpServer.Reply(200, new JArray(page).ToString());
            }
            return new FakeHttpServer.Reply(404, "{\"message\":\"" + r.Method + " " + path + " is not served here\"}");
        }

        public void Dispose()
        {
            server.Dispose();
        }
    }
}
