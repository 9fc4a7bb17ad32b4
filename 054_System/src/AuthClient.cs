using System.CodeDom.Compiler;
using System.ServiceModel;
using System.Threading.Tasks;
using ArchiviaWS.V1;

[GeneratedCode("System.ServiceModel", "4.0.0.0")]
[System.Diagnostics.DebuggerStepThrough()]
public class AuthClient : ClientBase<IAuth>, IAuth
{
    public AuthClient()
    {
    }

    public AuthClient(string endpointConfigurationName) :
            base(endpointConfigurationName)
    {
    }

    public AuthClient(string endpointConfigurationName, string remoteAddress) :
            base(endpointConfigurationName, remoteAddress)
    {
    }

    public AuthClient(string endpointConfigurationName, EndpointAddress remoteAddress) :
            base(endpointConfigurationName, remoteAddress)
    {
    }

    public AuthClient(System.ServiceModel.Channels.Binding binding, EndpointAddress remoteAddress) :
            base(binding, remoteAddress)
    {
    }

    public AuthCryptoInitResponse CryptoInit(AuthCryptoInitRequest data)
    {
        return Channel.CryptoInit(data);
    }

    public Task<AuthCryptoInitResponse> CryptoInitAsync(AuthCryptoInitRequest data)
    {
        return Channel.CryptoInitAsync(data);
    }

    public AuthLoginResponse Login(AuthLoginRequest data)
    {
        return Channel.Login(data);
    }

    public Task<AuthLoginResponse> LoginAsync(AuthLoginRequest data)
    {
        return Channel.LoginAsync(data);
    }

    public OperationResponse Logout(AuthLogoutRequest data)
    {
        return Channel.Logout(data);
    }

    public Task<OperationResponse> LogoutAsync(AuthLogoutRequest data)
    {
        return Channel.LogoutAsync(data);
    }
    public OperationResponse ThreadStop(ThreadEndRequest data)
    {
        return Channel.ThreadStop(data);
    }

    public Task<OperationResponse> ThreadStopAsync(ThreadEndRequest data)
    {
        return Channel.ThreadStopAsync(data);
    }
}
