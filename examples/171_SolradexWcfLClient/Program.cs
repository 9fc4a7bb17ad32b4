// Example for 171 (COM library Solradex.WcfLClient): the calls of its COM client - discover the licence service,
// test the connection, validate on-line and off-line - against the licence server stand-in (stubs/Solradex.WcfLSLib)
// started here on 127.0.0.1, which refuses every licence.
using System;
using System.Configuration;
using Solradex.WcfLClient;
using Solradex.WcfLSLib;

class Program
{
    static void Main(string[] args)
    {
        int port = 8733;
        if (args.Length > 0 && !int.TryParse(args[0], out port))
        {
            Console.WriteLine("Not a port number: " + args[0]);
            return;
        }
        int discoveryPort = new Uri(ConfigurationManager.AppSettings["LicenceDiscoveryAddress"]).Port;
        LicenceServerHost licenceServer;
        try
        {
            licenceServer = new LicenceServerHost(port, discoveryPort);
        }
        catch (Exception ex)
        {
            Console.WriteLine("The licence server stand-in can't listen on port {0} (discovery {1}): {2}", port, discoveryPort, ex.Message);
            return;
        }
        using (licenceServer)
        {
            string server = "127.0.0.1:" + port;

            DiscoveryResponse found = new LicenceServiceDiscovery().Discover(1, TimeSpan.FromSeconds(3));
            Console.WriteLine("Discovery: {0} endpoint(s) {1}", found.EndpointsCount, found.ComunicationException);
            Console.WriteLine("Probes for the licence service answered by the stand-in: {0}", licenceServer.ProbesReceived);

            var test = new ServiceConnectionTest();
            Console.WriteLine("Ping {0}: {1} {2}", server, test.Ping(server), test.ConnectionError);

            var sender = new SenderIdInfo { ProductId = "P1", AppInstanceUId = Guid.NewGuid().ToString(), AppCurrentUserName = Environment.UserName, CustomerName = "ACME" };
            OnLineResponse online = new OnLineValidator().Validate(sender, "<licence/>", server);
            Console.WriteLine("On-line: {0} {1}", online.TermSignStatus, online.xmlError ?? online.ComunicationException);

            OffLineResponse offline = new Solradex.WcfLClient.OffLineValidator().ValidateLicence("<portal/>", server);
            Console.WriteLine("Off-line: {0}", offline.xmlError ?? offline.ComunicationException);
        }
    }
}
