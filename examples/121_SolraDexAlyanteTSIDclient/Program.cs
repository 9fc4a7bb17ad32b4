// Example for 121_SolraDexAlyanteTSIDclient: does the VB6 caller's part, VerifyStatus against the licence
// database and the enterprise bus, whose address the setting points at this machine.
// Usage: TsidExample.exe [busUrl] [sqlConnectionString]
//        (defaults: http://127.0.0.1:8084/TsInterface.svc and a SQL Server on 127.0.0.1)
using System;
using SolraDex.Alyante.TSIDclient;

static class Program
{
    static int Main(string[] args)
    {
        Singleton<Env>.Instance.Configuration.ProductionBusAddress = args.Length > 0 ? args[0] : "http://127.0.0.1:8084/TsInterface.svc";
        string cs = args.Length > 1 ? args[1] : "Data Source=127.0.0.1;Initial Catalog=ALYANTE;User ID=sa;Password=sa;Connect Timeout=5";
        ITSIDClient client = new TSIDclient();
        try
        {
            VerifyStatusOutcome outcome = client.VerifyStatus("user@example.it", "USER1", "", cs);
            Console.WriteLine(outcome == null ? "VerifyStatus: no outcome (licence database not reachable)"
                                              : "VerifyStatus: " + outcome.Status.Code + " " + outcome.Status.Description);
            return outcome == null ? 1 : 0;
        }
        catch (Exception ex)
        {
            Console.WriteLine("VerifyStatus: " + ex.Message);
            return 1;
        }
    }
}
