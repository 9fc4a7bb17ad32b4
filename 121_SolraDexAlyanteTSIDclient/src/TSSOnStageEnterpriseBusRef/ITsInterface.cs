namespace SolraDex.Alyante.TSIDclient.TSSOnStageEnterpriseBusRef {
    
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.ServiceModel.ServiceContractAttribute(ConfigurationName="TSSOnStageEnterpriseBusRef.ITsInterface")]
    public interface ITsInterface {
        
        [global::System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/ITsInterface/SendMessage", ReplyAction="http://tempuri.org/ITsInterface/SendMessageResponse")]
        string SendMessage(string headMessage, string bodyMessage, string MAC);
        
        [global::System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/ITsInterface/SendMessage", ReplyAction="http://tempuri.org/ITsInterface/SendMessageResponse")]
        System.Threading.Tasks.Task<string> SendMessageAsync(string headMessage, string bodyMessage, string MAC);
    }
}
