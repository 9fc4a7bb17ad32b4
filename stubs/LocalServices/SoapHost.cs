// Stand-in plumbing (not a product): a WCF ServiceHost on 127.0.0.1 for the service stand-ins of the SOAP tests
// (Soap.Tests) and examples (054's document archive).
using System;
using System.Net;
using System.Net.Sockets;
using System.ServiceModel;
using System.ServiceModel.Channels;

namespace LocalServices
{
    /// <summary>A WCF ServiceHost on 127.0.0.1 and a free port, closed on Dispose.</summary>
    public sealed class SoapHost : IDisposable
    {
        private readonly ServiceHost _host;
        public string Address { get; }

        public SoapHost(object singleton, Type contract, Binding binding, string path = "svc")
            : this(singleton, contract, binding, new Uri($"http://127.0.0.1:{FreePort()}/{path}"))
        {
        }

        /// <summary>A host at the given address (a stand-in started where a setting points).</summary>
        public SoapHost(object singleton, Type contract, Binding binding, Uri address)
        {
            Address = address.ToString();
            _host = new ServiceHost(singleton, address);
            _host.AddServiceEndpoint(contract, binding, "");
            _host.Open();
        }

        public static int FreePort()
        {
            var l = new TcpListener(IPAddress.Loopback, 0);
            l.Start();
            int port = ((IPEndPoint)l.LocalEndpoint).Port;
            l.Stop();
            return port;
        }

        public void Dispose()
        {
            try { _host.Close(TimeSpan.FromSeconds(2)); } catch { _host.Abort(); }
        }
    }
}
