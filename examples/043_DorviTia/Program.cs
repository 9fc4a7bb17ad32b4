// Example for 043_DorviTia: does the COM caller's part (connect by API key, read users, create a company, read the
// companies changed in the last days) against the local stand-in of the CRM web API
// (stubs/LocalServices/EasyCrmService.cs), started at WebServiceAddress of DorviTia.dll.config (http://127.0.0.1:5080/)
// with the API key "api-key"; then one connection with a wrong key.
// Usage: DorviTiaExample.exe [apiKey] [companyName] [vatId] [days]
using System;
using DorviTia;
using LocalServices;
using Newtonsoft.Json.Linq;

static class Program
{
    static int Main(string[] args)
    {
        var apiKey = args.Length > 0 ? args[0] : "api-key";
        int days = args.Length > 3 ? int.Parse(args[3]) : 30;
        Console.WriteLine("CRM: " + Globals.WebServiceAddress);
        using (var crm = new EasyCrmService(Globals.WebServiceAddress, "api-key"))
        {
            crm.Users.Add(new JObject { ["id"] = 1, ["userAccount"] = "mrossi", ["name"] = "Mario", ["surname"] = "Rossi", ["createdDate"] = "2020-01-01T00:00:00" });
            crm.Users.Add(new JObject { ["id"] = 2, ["userAccount"] = "abianchi", ["name"] = "Anna", ["surname"] = "Bianchi", ["createdDate"] = "2021-03-01T00:00:00" });
            crm.Companies.Add(new JObject { ["id"] = 1, ["code"] = "C001", ["companyName"] = "Verdi snc", ["vatId"] = "IT11122233344", ["lastModifiedDate"] = DateTime.UtcNow.AddDays(-60).ToString("s") });
            crm.Companies.Add(new JObject { ["id"] = 2, ["code"] = "C002", ["companyName"] = "Neri spa", ["vatId"] = "IT55566677788", ["lastModifiedDate"] = DateTime.UtcNow.AddDays(-5).ToString("s") });

            var connect = new Inizialize().ConnectByApiKey(apiKey);
            Console.WriteLine("ConnectByApiKey: status {0} {1}", connect.Status, connect.Message);
            if (connect.Status == 0)
            {
                var users = new Users().GetAllUser(connect.Data);
                Console.WriteLine("GetAllUser: status {0}, {1} users {2}", users.Status, users.Data?.countRows() ?? 0, users.Message);
                var created = new Companies().CreateCompany(connect.Data, new WebApiCompanyWrap { code = "C003", companyName = args.Length > 1 ? args[1] : "Rossi srl", vatId = args.Length > 2 ? args[2] : "IT01234567890" });
                Console.WriteLine("CreateCompany: status {0}, id {1} {2}", created.Status, created.Data, created.Message);
                var companies = new Companies().GetAllCompaniesModifiedSince(connect.Data, DateTime.UtcNow.AddDays(-days));
                Console.WriteLine("Companies changed in the last {0} days:", days);
                for (int i = 0; i < companies.countRows(); i++)
                    Console.WriteLine("  {0} {1} {2} {3}", companies.GetValue(i).id, companies.GetValue(i).code, companies.GetValue(i).companyName, companies.GetValue(i).vatId);
            }
            var refused = new Inizialize().ConnectByApiKey("wrong-key");
            Console.WriteLine("Wrong API key: status {0} {1}", refused.Status, refused.Message);
            return connect.Status == 0 ? 0 : 1;
        }
    }
}
