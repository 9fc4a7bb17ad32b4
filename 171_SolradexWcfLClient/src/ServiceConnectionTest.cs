/*
 * Tests whether a remote license service answers, by calling its Ping operation over HTTP.
 * HttpUtility builds the endpoint address and binding, and the on-line and off-line validators use
 * the same helpers. ConnectionError is cleared at the start of each Ping and afterwards holds the
 * message of that call's failure, if any.
 */
using System;
using System.Runtime.InteropServices;
using Solradex.WcfLC.TSServiceRef;
using Solradex.WcfLSLib;
using System.ServiceModel;
using System.ServiceModel.Channels;

namespace Solradex.WcfLClient {
    [ComVisible(true)]
    [ProgId("Solradex.WcfLC.ServiceConnectionTest")]
    [ClassInterface(ClassInterfaceType.None)]
    [ComDefaultInterface(typeof(IServiceConnectionTest))]
    [Guid("B948DA42-FA35-4430-8320-E164D3CB4010")]
    // Consente di verificare la connessione al servizio di licenza su server remoto
    public class ServiceConnectionTest : IServiceConnectionTest {
        string IServiceConnectionTest.ConnectionError { 
            get { return ConnectionError; }
            set { ConnectionError = value; }
        }

        bool IServiceConnectionTest.Ping(string serverAddress) { return Ping(serverAddress); }

        public ServiceConnectionTest() {
            ConnectionError = string.Empty;
        }
        public string ConnectionError { get; set; }
        /// <summary>
        /// Returns the service's own Ping result. False means either the service answered false or
        /// an exception occurred; only a non-empty ConnectionError tells the two apart.
        /// </summary>
        public bool Ping(string serverAddress) {
            // Reset first so an error from an earlier call does not survive a successful one.
            ConnectionError = string.Empty;
            bool rv = false;
            try {
                // formo le informazioni dell'endpoint
                EndpointAddress endpointAddress = HttpUtility.CreateHttpEndpoint(serverAddress);
                // formo le informazioni sul 'formato' da tasmettere via http
                Binding httpBinding = HttpUtility.CreateHttpBinding();
                // avvio la comunicazione
                TSLicenceServiceClient client = new TSLicenceServiceClient(httpBinding, endpointAddress);
                // chiamo il metodo di Ping
                rv = client.Ping();
                // chiudo la comunicazione
                client.Close();
            } catch (Exception ex) {
                ConnectionError = ex.Message;
            }
            return rv;
        }
    }

#region Utility
    /// <summary>
    /// Shared by every HTTP call in this client, so changing it changes the address format and
    /// limits for all of them.
    /// </summary>
    class HttpUtility {
        public static System.ServiceModel.EndpointAddress CreateHttpEndpoint(string serveraddress) {
            string endpointAddress = string.Format("http://{0}/Solradex.WcfLSLib/TSLicenceService", serveraddress);
            // l'indirizzo di connessione HTTP
            System.ServiceModel.EndpointAddress endpointAddress1 = new EndpointAddress(new Uri(endpointAddress), 
                                                                        new AddressHeader[0]);
            return endpointAddress1;
        }

        public static BasicHttpBinding CreateHttpBinding() {
            // creo un binding per servizi http e ne espando le dimensioni (abbiamo 10 MB) 
            BasicHttpBinding httpBinding = new BasicHttpBinding();
            // Each limit is 10 * 1024 * 1024 = 10,485,760 bytes. With BasicHttpBinding's default
            // buffered transfer, MaxBufferSize must equal MaxReceivedMessageSize, so change the
            // two together.
            httpBinding.ReaderQuotas.MaxArrayLength = 10 * 1024 * 1024;
            httpBinding.MaxReceivedMessageSize = 10 * 1024 * 1024;
            httpBinding.MaxBufferSize = 10 * 1024 * 1024;
            // Five-minute send and receive timeouts.
            httpBinding.SendTimeout = new TimeSpan(0, 5, 0);
            httpBinding.ReceiveTimeout = new TimeSpan(0, 5, 0);
            return httpBinding;
        }
    }

#endregion
}
