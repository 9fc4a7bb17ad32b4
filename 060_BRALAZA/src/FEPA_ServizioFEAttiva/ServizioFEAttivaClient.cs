#pragma warning disable 1591

namespace BRALAZA.FEPA_ServizioFEAttiva {
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    internal class ServizioFEAttivaClient : System.ServiceModel.ClientBase<IServizioFEAttiva>, IServizioFEAttiva {
        
        public ServizioFEAttivaClient() {
        }
        
        public ServizioFEAttivaClient(string endpointConfigurationName) : 
                base(endpointConfigurationName) {
        }
        
        public ServizioFEAttivaClient(string endpointConfigurationName, string remoteAddress) : 
                base(endpointConfigurationName, remoteAddress) {
        }
        
        public ServizioFEAttivaClient(string endpointConfigurationName, System.ServiceModel.EndpointAddress remoteAddress) : 
                base(endpointConfigurationName, remoteAddress) {
        }
        
        public ServizioFEAttivaClient(System.ServiceModel.Channels.Binding binding, System.ServiceModel.EndpointAddress remoteAddress) : 
                base(binding, remoteAddress) {
        }
        
        public BRALAZA.FEPA_ServizioFEAttiva.GetFEOutputDC GetFE(BRALAZA.FEPA_ServizioFEAttiva.UserIdentityInputDC UserIdentity, int IdFattura) {
            return base.Channel.GetFE(UserIdentity, IdFattura);
        }
        
        public BRALAZA.FEPA_ServizioFEAttiva.SearchFEOutputDC SearchFE(BRALAZA.FEPA_ServizioFEAttiva.UserIdentityInputDC UserIdentity, BRALAZA.FEPA_ServizioFEAttiva.SearchFEInputDC SearchFE1) {
            return base.Channel.SearchFE(UserIdentity, SearchFE1);
        }
    }
}

#pragma warning restore 1591
