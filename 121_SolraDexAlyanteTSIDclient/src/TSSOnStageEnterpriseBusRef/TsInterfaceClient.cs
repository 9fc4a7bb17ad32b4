namespace SolraDex.Alyante.TSIDclient.TSSOnStageEnterpriseBusRef {
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class TsInterfaceClient : System.ServiceModel.ClientBase<ITsInterface>, ITsInterface {
        
        public TsInterfaceClient() {
        }
        
        public TsInterfaceClient(string endpointConfigurationName) : 
                base(endpointConfigurationName) {
        }
        
        public TsInterfaceClient(string endpointConfigurationName, string remoteAddress) : 
                base(endpointConfigurationName, remoteAddress) {
        }
        
        public TsInterfaceClient(string endpointConfigurationName, System.ServiceModel.EndpointAddress remoteAddress) : 
                base(endpointConfigurationName, remoteAddress) {
        }
        
        public TsInterfaceClient(System.ServiceModel.Channels.Binding binding, System.ServiceModel.EndpointAddress remoteAddress) : 
                base(binding, remoteAddress) {
        }
        
        public string SendMessage(string headMessage, string bodyMessage, string MAC) {
            return base.Channel.SendMessage(headMessage, bodyMessage, MAC);
        }
        
        public System.Threading.Tasks.Task<string> SendMessageAsync(string headMessage, string bodyMessage, string MAC) {
            return base.Channel.SendMessageAsync(headMessage, bodyMessage, MAC);
        }
    }
}
