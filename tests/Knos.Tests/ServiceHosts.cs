using System;
using System.Net;
using System.Net.Sockets;
using System.ServiceModel;
using System.ServiceModel.Channels;

namespace Knos.Tests
{
    /// <summary>A WCF ServiceHost on 127.0.0.1 at the given path, closed on Dispose.</summary>
    public sealed class LocalService : IDisposable
    {
        private readonly ServiceHost host;

        public LocalService(object singleton, Type contract, Binding binding, string baseAddress, string path)
        {
            host = new ServiceHost(singleton, new Uri(baseAddress + path));
            host.AddServiceEndpoint(contract, binding, "");
            host.Open();
            // Mono's ServiceHost.Open leaves an ambient transaction on the thread that opens it, in which the SqlClient of
            // the parts would then enlist (the tests' SQL Server stand-in takes no distributed transaction).
            System.Transactions.Transaction.Current = null;
        }

        public static string FreeBaseAddress()
        {
            TcpListener probe = new TcpListener(IPAddress.Loopback, 0);
            probe.Start();
            int port = ((IPEndPoint)probe.LocalEndpoint).Port;
            probe.Stop();
            return "http://127.0.0.1:" + port;
        }

        public void Dispose()
        {
            try { host.Close(TimeSpan.FromSeconds(2)); } catch { host.Abort(); }
        }
    }
}
