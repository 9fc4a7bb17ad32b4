namespace OBRILOR.UserAuthentication {
    using System.Runtime.CompilerServices;
    using System.ServiceModel;
    

    [System.ServiceModel.ServiceContractAttribute(Namespace="http://www.solradex.com/CS/2015/03", ConfigurationName="UserAuthentication.IUserAuthentication")]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    internal interface IUserAuthentication {
        
        [System.ServiceModel.OperationContractAttribute(Action="http://www.solradex.com/CS/2015/03/IUserAuthentication/BasicAuthentication", ReplyAction="http://www.solradex.com/CS/2015/03/IUserAuthentication/BasicAuthenticationResp" +
            "onse")]
        OBRILOR.UserAuthentication.AuthenticationOutputDC BasicAuthentication([System.ServiceModel.MessageParameterAttribute(Name="BasicAuthentication")] OBRILOR.UserAuthentication.BasicAuthenticationInputDC BasicAuthentication1);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://www.solradex.com/CS/2015/03/IUserAuthentication/GetTicket", ReplyAction="http://www.solradex.com/CS/2015/03/IUserAuthentication/GetTicketResponse")]
        OBRILOR.UserAuthentication.TicketOutputDC GetTicket(OBRILOR.UserAuthentication.BaseUserIdentityInputDC BaseUserIdentity);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://www.solradex.com/CS/2015/03/IUserAuthentication/DigestAuthentication", ReplyAction="http://www.solradex.com/CS/2015/03/IUserAuthentication/DigestAuthenticationRespo" +
            "nse")]
        OBRILOR.UserAuthentication.AuthenticationOutputDC DigestAuthentication([System.ServiceModel.MessageParameterAttribute(Name="DigestAuthentication")] OBRILOR.UserAuthentication.DigestAuthenticationInputDC DigestAuthentication1);
    }
}
