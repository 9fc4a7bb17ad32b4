// Hand-written WCF contract of the ArchiviaWS authentication service (the generated proxy code was
// missing): the service contract and data contracts that AuthClient and CGCLS_ARCHPLUSWS use.
using System;
using System.Runtime.Serialization;
using System.ServiceModel;
using System.Threading.Tasks;

namespace ArchiviaWS.V1
{
    [ServiceContract(Namespace = "http://solradex.com/ArchiviaWS/V1", ConfigurationName = "ArchiviaWS.V1.IAuth")]
    public interface IAuth
    {
        [OperationContract]
        AuthCryptoInitResponse CryptoInit(AuthCryptoInitRequest data);

        [OperationContract(Action = "http://solradex.com/ArchiviaWS/V1/IAuth/CryptoInit", ReplyAction = "http://solradex.com/ArchiviaWS/V1/IAuth/CryptoInitResponse")]
        Task<AuthCryptoInitResponse> CryptoInitAsync(AuthCryptoInitRequest data);

        [OperationContract]
        AuthLoginResponse Login(AuthLoginRequest data);

        [OperationContract(Action = "http://solradex.com/ArchiviaWS/V1/IAuth/Login", ReplyAction = "http://solradex.com/ArchiviaWS/V1/IAuth/LoginResponse")]
        Task<AuthLoginResponse> LoginAsync(AuthLoginRequest data);

        [OperationContract]
        OperationResponse Logout(AuthLogoutRequest data);

        [OperationContract(Action = "http://solradex.com/ArchiviaWS/V1/IAuth/Logout", ReplyAction = "http://solradex.com/ArchiviaWS/V1/IAuth/LogoutResponse")]
        Task<OperationResponse> LogoutAsync(AuthLogoutRequest data);

        [OperationContract]
        OperationResponse ThreadStop(ThreadEndRequest data);

        [OperationContract(Action = "http://solradex.com/ArchiviaWS/V1/IAuth/ThreadStop", ReplyAction = "http://solradex.com/ArchiviaWS/V1/IAuth/ThreadStopResponse")]
        Task<OperationResponse> ThreadStopAsync(ThreadEndRequest data);
    }

    [DataContract(Namespace = "http://solradex.com/ArchiviaWS/V1")]
    public class OperationResponse
    {
        [DataMember] public string Error { get; set; }
    }

    [DataContract(Namespace = "http://solradex.com/ArchiviaWS/V1")]
    public class AuthCryptoInitRequest
    {
        [DataMember] public int CryptoType { get; set; }
        [DataMember] public string PublicKey { get; set; }
    }

    [DataContract(Namespace = "http://solradex.com/ArchiviaWS/V1")]
    public class AuthCryptoInitResponse : OperationResponse
    {
        [DataMember] public string IPAddress { get; set; }
        [DataMember] public string PublicKey { get; set; }
        [DataMember] public string SID { get; set; }
    }

    [DataContract(Namespace = "http://solradex.com/ArchiviaWS/V1")]
    public class AuthLoginRequest
    {
        [DataMember] public string DbSerial { get; set; }
        [DataMember] public string Digest { get; set; }
        [DataMember] public string SID { get; set; }
        [DataMember] public string UserID { get; set; }
    }

    [DataContract(Namespace = "http://solradex.com/ArchiviaWS/V1")]
    public class AuthLoginResponse : OperationResponse
    {
        [DataMember] public string Token { get; set; }
        [DataMember] public DateTime TokenExpireTime { get; set; }
    }

    [DataContract(Namespace = "http://solradex.com/ArchiviaWS/V1")]
    public class AuthLogoutRequest
    {
        [DataMember] public string SID { get; set; }
        [DataMember] public string Token { get; set; }
    }

    [DataContract(Namespace = "http://solradex.com/ArchiviaWS/V1")]
    public class ThreadEndRequest
    {
        [DataMember] public string SID { get; set; }
        [DataMember] public string Token { get; set; }
    }
}
