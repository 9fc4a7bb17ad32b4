namespace CyroMex.AuthApi {
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.ServiceModel.ServiceContractAttribute(Namespace="http://auth.hub.example/v1", ConfigurationName="AuthApi.AuthApiPortType_v1")]
    internal interface AuthApiPortType_v1 {
        
        [System.ServiceModel.OperationContractAttribute(Action="", ReplyAction="*")]
        [System.ServiceModel.FaultContractAttribute(typeof(CyroMex.AuthApi.AuthenticationException), Action="", Name="authenticationException", Namespace="http://schema.auth.hub.example/v1")]
        [System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults=true)]
        CyroMex.AuthApi.getNonceResponse getNonce(CyroMex.AuthApi.getNonce request);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="", ReplyAction="*")]
        System.IAsyncResult BegingetNonce(CyroMex.AuthApi.getNonce request, System.AsyncCallback callback, object asyncState);
        
        CyroMex.AuthApi.getNonceResponse EndgetNonce(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(Action="", ReplyAction="*")]
        [System.ServiceModel.FaultContractAttribute(typeof(CyroMex.AuthApi.AuthenticationException), Action="", Name="authenticationException", Namespace="http://schema.auth.hub.example/v1")]
        [System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults=true)]
        CyroMex.AuthApi.verifyDigestResponse verifyDigest(CyroMex.AuthApi.verifyDigest request);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="", ReplyAction="*")]
        System.IAsyncResult BeginverifyDigest(CyroMex.AuthApi.verifyDigest request, System.AsyncCallback callback, object asyncState);
        
        CyroMex.AuthApi.verifyDigestResponse EndverifyDigest(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(Action="", ReplyAction="*")]
        [System.ServiceModel.FaultContractAttribute(typeof(CyroMex.AuthApi.AuthenticationException), Action="", Name="authenticationException", Namespace="http://schema.auth.hub.example/v1")]
        [System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults=true)]
        CyroMex.AuthApi.verifyTokenResponse verifyToken(CyroMex.AuthApi.verifyToken request);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="", ReplyAction="*")]
        System.IAsyncResult BeginverifyToken(CyroMex.AuthApi.verifyToken request, System.AsyncCallback callback, object asyncState);
        
        CyroMex.AuthApi.verifyTokenResponse EndverifyToken(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(Action="", ReplyAction="*")]
        [System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults=true)]
        CyroMex.AuthApi.healthResponse health(CyroMex.AuthApi.health request);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="", ReplyAction="*")]
        System.IAsyncResult Beginhealth(CyroMex.AuthApi.health request, System.AsyncCallback callback, object asyncState);
        
        CyroMex.AuthApi.healthResponse Endhealth(System.IAsyncResult result);
    }
}
