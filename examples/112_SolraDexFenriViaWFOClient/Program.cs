// Example for 112_SolraDexFenriViaWFOClient: does the VB6 caller's part. It creates WFOClient, listens to its
// NewMessage event, initialises it on the company database (FW90_TPSERVICES holds the WFO addresses), publishes
// the application to WFO (subscribes when needed, loads entities and events), installs the flows and checks
// SolnoVio.
// Usage: WfoClientExample.exe [sqlConnectionString] [azienda] [utente]
//        (defaults: a SQL Server on 127.0.0.1, company 1, user admin)
using System;
using SolraDex.FenriVia.WFO.Client;

static class Program
{
    static int Main(string[] args)
    {
        string cs = args.Length > 0 ? args[0] : "Data Source=127.0.0.1;Initial Catalog=DITTA1;User ID=sa;Password=sa;Connect Timeout=5";
        int azienda = args.Length > 1 ? int.Parse(args[1]) : 1;
        string utente = args.Length > 2 ? args[2] : "admin";

        var client = new WFOClient();
        client.NewMessage += (text, isError) => Console.WriteLine((isError ? "error: " : "message: ") + text);

        if (!client.Initialize(cs, azienda, utente))
        {
            Console.WriteLine("Initialize: " + client.StatusCode + " " + client.ErrorDescription);
            return 1;
        }
        if (!client.IsActivated)
        {
            Console.WriteLine("WFO is not active for this company (FW90_TPSERVICES, service 5)");
            return 1;
        }
        try
        {
            Console.WriteLine("SolnoVio reachable: " + client.CheckSolnoVio());
            bool published = client.Publish();
            Console.WriteLine("Publish: " + published + " " + client.ErrorDescription);
            if (published) Console.WriteLine("InstallaFlussi: " + client.InstallaFlussi());
            return published ? 0 : 1;
        }
        catch (Exception ex)
        {
            Console.WriteLine(ex.Message);
            return 1;
        }
    }
}
