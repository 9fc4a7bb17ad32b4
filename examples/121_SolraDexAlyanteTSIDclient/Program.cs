// Example for 121_SolraDexAlyanteTSIDclient: does the VB6 caller's part, VerifyStatus, with the enterprise bus stand-in
// (stubs/LocalServices/TsBusService.cs) started where the library's SolraDexAlyanteTSIDclient.dll.config points
// (ProductionBusAddress, 127.0.0.1:8084). VerifyStatus first reads the licence database (SQL Server, not here), then
// encrypts the message with the product's AES key, which the sources hold only as a placeholder: the example shows
// where each step stops.
// Usage: TsidExample.exe [email] [userCode] [sqlConnectionString]
using System;
using System.ServiceModel;
using LocalServices;
using SolraDex.Alyante.TSIDclient;
using TSSProdEnterpriseBusRef = SolraDex.Alyante.TSIDclient.TSSProdEnterpriseBusRef;

static class Program
{
    static int Main(string[] args)
    {
        string email = args.Length > 0 ? args[0] : "user@example.it";
        string userCode = args.Length > 1 ? args[1] : "USER1";
        string cs = args.Length > 2 ? args[2] : "Data Source=127.0.0.1;Initial Catalog=ALYANTE;User ID=sa;Password=sa;Connect Timeout=5";
        string address = Singleton<Env>.Instance.Configuration.ProductionBusAddress;
        Console.WriteLine("Bus (SolraDexAlyanteTSIDclient.dll.config): " + address);
        var bus = new TsBusService();
        using (new SoapHost(bus, typeof(TSSProdEnterpriseBusRef.ITsInterface), new BasicHttpBinding(), new Uri(address)))
        {
            VerifyStatusOutcome outcome = new TSIDclient().VerifyStatus(email, userCode, "", cs);
            Console.WriteLine(outcome == null ? "VerifyStatus: no outcome (licence database not reachable)"
                                              : "VerifyStatus: " + outcome.Status.Code + " " + outcome.Status.Description);
            // The bus step of VerifyStatus, for the user asked, as it runs once the database has answered.
            var head = new VerifyStatusMsgHeadBuilder();
            head.SetMessage(email, "EXAMPLE");
            try
            {
                TsBusMessageSender<VerifyStatusBody, VerifyStatusOutcome>.Send(head.Head, new VerifyStatusBody(), "pwd");
            }
            catch (Exception ex)
            {
                Console.WriteLine("Bus message for " + email + ": " + ex.Message + (ex.InnerException == null ? "" : " (" + ex.InnerException.Message + ")"));
            }
            Console.WriteLine("Calls received by the bus: " + bus.Calls);
            return outcome == null ? 1 : 0;
        }
    }
}
