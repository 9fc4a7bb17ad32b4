// Example for 121_SolraDexAlyanteTSIDclient: does the VB6 caller's part, VerifyStatus. The bus addresses come from the
// example's copy of SolraDexAlyanteTSIDclient.dll.config (this machine, 127.0.0.1:8084). VerifyStatus first reads the
// licence database (SQL Server, not here), then encrypts the message with the product's AES key, which the sources hold
// only as a placeholder: the example shows where each step stops, before any bus is called.
// Usage: TsidExample.exe [email] [userCode] [sqlConnectionString]
using System;
using SolraDex.Alyante.TSIDclient;

static class Program
{
    static int Main(string[] args)
    {
        string email = args.Length > 0 ? args[0] : "user@example.it";
        string userCode = args.Length > 1 ? args[1] : "USER1";
        string cs = args.Length > 2 ? args[2] : "Data Source=127.0.0.1;Initial Catalog=ALYANTE;User ID=sa;Password=sa;Connect Timeout=5";
        string address = Singleton<Env>.Instance.Configuration.ProductionBusAddress;
        Console.WriteLine("Bus (SolraDexAlyanteTSIDclient.dll.config): " + address);
        VerifyStatusOutcome outcome = null;
        try { outcome = new TSIDclient().VerifyStatus(email, userCode, "", cs); }
        catch (GenericTsBusSenderExc ex) { Console.WriteLine("VerifyStatus: stopped at the bus step: " + ex.Message + " (" + ex.InnerException.Message + ")"); return 1; }
        Console.WriteLine(outcome == null ? "VerifyStatus: no outcome (licence database not reachable)"
                                          : "VerifyStatus: " + outcome.Status.Code + " " + outcome.Status.Description);
        // The bus step of VerifyStatus, for the user asked, as it runs once the database has answered (here with no licence).
        var head = new VerifyStatusMsgHeadBuilder();
        head.SetMessage(email, "EXAMPLE");
        try
        {
            var body = new VerifyStatusBody("Jalvotro Enterprise/Alyante", VerifyStatusApplicationEnviron.enm_installType.OnPremises, "", "", "");
            TsBusMessageSender<VerifyStatusBody, VerifyStatusOutcome>.Send(head.Head, body, "pwd");
        }
        catch (Exception ex)
        {
            Console.WriteLine("Bus message for " + email + ": " + ex.Message + (ex.InnerException == null ? "" : " (" + ex.InnerException.Message + ")"));
        }
        return outcome == null ? 1 : 0;
    }
}
