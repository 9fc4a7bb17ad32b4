namespace SolraDex.Alyante.TSIDclient.TSSProdEnterpriseBusRef {
    
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.ServiceModel.ServiceContractAttribute(ConfigurationName="TSSProdEnterpriseBusRef.ITsInterface")]
    public interface ITsInterface {
        
        [global::System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/ITsInterface/SendMessage", ReplyAction="http://tempuri.org/ITsInterface/SendMessageResponse")]
        string SendMessage(string headMessage, string bodyMessage, string MAC);
        
        [global::System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/ITsInterface/SendMessage", ReplyAction="http://tempuri.org/ITsInterface/SendMessageResponse")]
        System.Threading.Tasks.Task<string> SendMessageAsync(string headMessage, string bodyMessage, string MAC);
    }
}
