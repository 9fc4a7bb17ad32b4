namespace BRANOVIK.UserAuthentication {
    
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.ServiceModel.ServiceContractAttribute(Namespace="http://www.solradex.com/FE/Passiva/2015/03", ConfigurationName="UserAuthentication.IUserAuthentication")]
    internal interface IUserAuthentication {
        
        [System.ServiceModel.OperationContractAttribute(Action="http://www.solradex.com/FE/Passiva/2015/03/IUserAuthentication/BasicAuthentica" +
            "tion", ReplyAction="http://www.solradex.com/FE/Passiva/2015/03/IUserAuthentication/BasicAuthentica" +
            "tionResponse")]
        BRANOVIK.UserAuthentication.AuthenticationOutputDC BasicAuthentication([System.ServiceModel.MessageParameterAttribute(Name="BasicAuthentication")] BRANOVIK.UserAuthentication.BasicAuthenticationInputDC BasicAuthentication1);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="http://www.solradex.com/FE/Passiva/2015/03/IUserAuthentication/BasicAuthentica" +
            "tion", ReplyAction="http://www.solradex.com/FE/Passiva/2015/03/IUserAuthentication/BasicAuthentica" +
            "tionResponse")]
        System.IAsyncResult BeginBasicAuthentication(BRANOVIK.UserAuthentication.BasicAuthenticationInputDC BasicAuthentication, System.AsyncCallback callback, object asyncState);
        
        BRANOVIK.UserAuthentication.AuthenticationOutputDC EndBasicAuthentication(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://www.solradex.com/FE/Passiva/2015/03/IUserAuthentication/GetTicket", ReplyAction="http://www.solradex.com/FE/Passiva/2015/03/IUserAuthentication/GetTicketResp" +
            "onse")]
        BRANOVIK.UserAuthentication.TicketOutputDC GetTicket(BRANOVIK.UserAuthentication.BaseUserIdentityInputDC BaseUserIdentity);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="http://www.solradex.com/FE/Passiva/2015/03/IUserAuthentication/GetTicket", ReplyAction="http://www.solradex.com/FE/Passiva/2015/03/IUserAuthentication/GetTicketResp" +
            "onse")]
        System.IAsyncResult BeginGetTicket(BRANOVIK.UserAuthentication.BaseUserIdentityInputDC BaseUserIdentity, System.AsyncCallback callback, object asyncState);
        
        BRANOVIK.UserAuthentication.TicketOutputDC EndGetTicket(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://www.solradex.com/FE/Passiva/2015/03/IUserAuthentication/DigestAuthentica" +
            "tion", ReplyAction="http://www.solradex.com/FE/Passiva/2015/03/IUserAuthentication/DigestAuthentica" +
            "tionResponse")]
        BRANOVIK.UserAuthentication.AuthenticationOutputDC DigestAuthentication([System.ServiceModel.MessageParameterAttribute(Name="DigestAuthentication")] BRANOVIK.UserAuthentication.DigestAuthenticationInputDC DigestAuthentication1);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="http://www.solradex.com/FE/Passiva/2015/03/IUserAuthentication/DigestAuthentica" +
            "tion", ReplyAction="http://www.solradex.com/FE/Passiva/2015/03/IUserAuthentication/DigestAuthentica" +
            "tionResponse")]
        System.IAsyncResult BeginDigestAuthentication(BRANOVIK.UserAuthentication.DigestAuthenticationInputDC DigestAuthentication, System.AsyncCallback callback, object asyncState);
        
        BRANOVIK.UserAuthentication.AuthenticationOutputDC EndDigestAuthentication(System.IAsyncResult result);
    }
}
