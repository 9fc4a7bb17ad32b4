/*
 * Stores the host and port of one discovered license service. The public parameterless constructor
 * lets COM create an instance with an empty host and port 0. The internal constructor is used by
 * LicenceServiceDiscovery to fill both values from a found address.
 */
using System;
using System.Runtime.InteropServices;

namespace Solradex.WcfLClient {
    [ComVisible(true)]
    [ProgId("Solradex.WcfLC.ServiceEndpoint")]
    [ClassInterface(ClassInterfaceType.None)]
    [ComDefaultInterface(typeof(IServiceEndpoint))]
    [Guid("D757E0A1-145B-40A6-9922-7810D5D2ECCA")]
    // Indirizzo (host e porta) di un servizio di licenza individuato
    public class ServiceEndpoint : IServiceEndpoint {
        string IServiceEndpoint.Host {
            get { return Host; }
            set { Host = value; }
        }

        int IServiceEndpoint.Port {
            get { return Port; }
            set { Port = value; }
        }

        public ServiceEndpoint() {
            Host = string.Empty;
            Port = 0;
        }

        /// <summary>
        /// Internal, so COM clients cannot call it; they get instances from
        /// DiscoveryResponse.Endpoints.
        /// </summary>
        internal ServiceEndpoint(string host, int port) {
            Host = host;
            Port = port;
        }

        public string Host { get; set; }
        public int Port { get; set; }
    }
}
