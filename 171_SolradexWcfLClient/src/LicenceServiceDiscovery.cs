/*
 * Searches the network for license services over UDP WS-Discovery and packs what it finds into a
 * DiscoveryResponse. Discover runs FindService, which builds a DiscoveryClient on the endpoint
 * from CreateDiscoveryEndpoint and looks for metadata-exchange endpoints of ITSLicenceService.
 * Each address found is then cut down to a host and a port. Failures are not thrown to the caller:
 * the message goes into the response, so COM callers must check HasComunicationException.
 */
using System;
using System.Runtime.InteropServices;
using System.ServiceModel.Discovery;
using Solradex.WcfLC.TSServiceRef;

namespace Solradex.WcfLClient {
    [ComVisible(true)]
    [ProgId("Solradex.WcfLC.LicenceServiceDiscovery")]
    [ClassInterface(ClassInterfaceType.None)]
    [ComDefaultInterface(typeof(ILicenceServiceDiscovery))]
	[Guid("AEBD57B8-CD86-4D37-AE32-1F6276371E86")]
    public class LicenceServiceDiscovery : ILicenceServiceDiscovery {
    
        DiscoveryResponse ILicenceServiceDiscovery.Discover() { return Discover(); }
        
        public DiscoveryResponse Discover() {
            // Default search: it may stop at the first reply (maxResults 1) and waits at most 60
            // seconds.
            return Discover(1, TimeSpan.FromSeconds(60));
        }

        public DiscoveryResponse Discover(int maxResults, TimeSpan duration) {
            DiscoveryResponse rv = new DiscoveryResponse();
            try {
                FindResponse findResult = FindService(maxResults,duration);
                // Set only after FindService returns, so if the search throws, CurrentMachineName
                // stays null.
                rv.CurrentMachineName = Environment.MachineName;
                // When nothing is found, Endpoints stays null and EndpointsCount reports 0.
                if (findResult != null && findResult.Endpoints != null && findResult.Endpoints.Count > 0) {
                    rv.Endpoints = new ServiceEndpoint[findResult.Endpoints.Count];
                    for (int i = 0; i < findResult.Endpoints.Count; ++i) {
                        rv.Endpoints[i] = new ServiceEndpoint(findResult.Endpoints[i].Address.Uri.Host, findResult.Endpoints[i].Address.Uri.Port);
                    }
                }
            } catch (Exception ex) {
                // Only the top-level exception message is kept; inner exceptions are dropped.
                rv.ComunicationException = ex.Message;
            }
            return rv;
        }

        /// <summary>
        /// Find is blocking: it returns after the duration elapses or once maxResults replies
        /// arrive.
        /// </summary>
        private static FindResponse FindService(int maxResults, TimeSpan duration) {
            DiscoveryClient discoveryClient = new DiscoveryClient(CreateDiscoveryEndpoint());
            // find tutti i servizi di un determinato tipo che sono sul multicast ip 
            FindCriteria findCriteria = FindCriteria.CreateMetadataExchangeEndpointCriteria(typeof(ITSLicenceService));
            findCriteria.MaxResults = maxResults;
            findCriteria.Duration = duration;
            // Synchronous call (Versione async anche presente)
            FindResponse findResult = discoveryClient.Find(findCriteria);
            return findResult;
        }

        // Il probe va all'indirizzo multicast di WS-Discovery, o all'indirizzo dato dal setting
        // LicenceDiscoveryAddress (appSettings), ad es. soap.udp://127.0.0.1:3702
        private static UdpDiscoveryEndpoint CreateDiscoveryEndpoint() {
            string address = System.Configuration.ConfigurationManager.AppSettings["LicenceDiscoveryAddress"];
            if (string.IsNullOrEmpty(address)) {
                // With no setting, the default UdpDiscoveryEndpoint is used.
                return new UdpDiscoveryEndpoint();
            }
            // An address that is not a valid URI throws UriFormatException here, and Discover
            // catches it into ComunicationException.
            return new UdpDiscoveryEndpoint(DiscoveryVersion.WSDiscovery11, new Uri(address));
        }

    }
}
