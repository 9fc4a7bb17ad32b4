// Example for 043_DorviTia: does the COM caller's part (connect by API key, read users and the
// companies changed since a date). The CRM address is WebServiceAddress in DorviTia.dll.config
// (http://127.0.0.1:5080/ for tries). Usage: DorviTiaExample.exe apiKey
using System;
using DorviTia;

static class Program
{
    static int Main(string[] args)
    {
        var apiKey = args.Length > 0 ? args[0] : "api-key";
        Console.WriteLine("CRM: " + Globals.WebServiceAddress);

        var connect = new Inizialize().ConnectByApiKey(apiKey);
        Console.WriteLine("ConnectByApiKey: status {0} {1}", connect.Status, connect.Message);
        if (connect.Status != 0) return 1;

        var users = new Users().GetAllUser(connect.Data);
        Console.WriteLine("GetAllUser: status {0}, {1} users {2}", users.Status, users.Data?.countRows() ?? 0, users.Message);

        var companies = new Companies().GetAllCompaniesModifiedSince(connect.Data, DateTime.UtcNow.AddDays(-30));
        for (int i = 0; i < companies.countRows(); i++)
            Console.WriteLine("{0} {1} {2}", companies.GetValue(i).id, companies.GetValue(i).code, companies.GetValue(i).companyName);
        return 0;
    }
}
