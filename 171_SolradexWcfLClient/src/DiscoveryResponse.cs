/*
 * Holds the result of one discovery run for COM and .NET callers: the license service endpoints
 * found, the local machine name and an error message. Each explicit IDiscoveryResponse member
 * forwards to a public property, so both views read and write the same state. EndpointsCount is
 * not stored but computed from Endpoints. A new instance reports no error, because the constructor
 * sets the message to an empty string.
 */
using System;
using System.Runtime.InteropServices;

namespace Solradex.WcfLClient {
    [ComVisible(true)]
    [ProgId("Solradex.WcfLC.DiscoveryResponse")]
    [ClassInterface(ClassInterfaceType.None)]
	[Guid("58ABA42D-C7FF-46AC-B49A-FE8B13378023")]
	[ComDefaultInterface(typeof(IDiscoveryResponse))]
    public class DiscoveryResponse : IDiscoveryResponse {
        int IDiscoveryResponse.EndpointsCount { get { return EndpointsCount; } }
        ServiceEndpoint[] IDiscoveryResponse.Endpoints  { 
            get { return Endpoints; }
            set { Endpoints = value; } 
        }
        string IDiscoveryResponse.CurrentMachineName { 
            get { return CurrentMachineName; }
            set { CurrentMachineName = value ; }
        }
        
        string IDiscoveryResponse.ComunicationException { 
            get { return ComunicationException; }
            set { ComunicationException = value ; }
        }
        
        bool IDiscoveryResponse.HasComunicationException() { return HasComunicationException(); }
        
        /// <summary>
        /// A null Endpoints means "nothing found", and EndpointsCount maps it to 0 rather than
        /// throwing.
        /// </summary>
        public DiscoveryResponse() {
            Endpoints = null;
            ComunicationException = string.Empty;
        }

        /// <summary>
        /// Computed on each read, e.g. an array of 3 endpoints gives 3 and a null array gives 0.
        /// </summary>
        public int EndpointsCount { 
            get {
                if (Endpoints == null) {
                    return 0;
                } 
                    return Endpoints.Length ;
            } 
        }

        public ServiceEndpoint[] Endpoints { get; set; }
        public string CurrentMachineName { get; set; }
        public string ComunicationException { get ; set ; }
        /// <summary>
        /// Null and empty strings both count as "no error", so setting ComunicationException to ""
        /// clears the error state.
        /// </summary>
        public bool HasComunicationException () { return !string.IsNullOrEmpty(ComunicationException); }

    }
}
