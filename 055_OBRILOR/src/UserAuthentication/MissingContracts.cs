// Generated Knos CS (preservation) UserAuthentication contracts that the service reference of this
// part lacks: the bases of the messages and the basic/digest authentication messages with the user
// identity they return. Written from their callers (CLSHM_CCT.Login, part 060's digest login), with
// the members they use.
using System.ComponentModel;
using System.Runtime.Serialization;

namespace OBRILOR.UserAuthentication
{
    [DataContract(Name = "BaseOutputDataContract", Namespace = "http://schemas.datacontract.org/2004/07/KnosCS.Services.DataContracts.Base")]
    internal class BaseOutputDataContract : IExtensibleDataObject, INotifyPropertyChanged
    {
        [Browsable(false)] public ExtensionDataObject ExtensionData { get; set; }
        [DataMember] internal ServiceInfoDC ServiceInfo { get; set; }
        public event PropertyChangedEventHandler PropertyChanged;
        protected void RaisePropertyChanged(string propertyName) { PropertyChanged?.Invoke(this, new PropertyChangedEventArgs(propertyName)); }
    }

    [DataContract(Name = "ServiceInfoDC", Namespace = "http://www.solradex.com/CS/2015/03")]
    internal class ServiceInfoDC : IExtensibleDataObject
    {
        public ExtensionDataObject ExtensionData { get; set; }
        [DataMember] internal string ServiceVersion { get; set; }
    }

    [DataContract(Name = "BaseUserIdentityInputDC", Namespace = "http://www.solradex.com/CS/2015/03")]
    internal class BaseUserIdentityInputDC : IExtensibleDataObject
    {
        public ExtensionDataObject ExtensionData { get; set; }
        [DataMember(IsRequired = true, EmitDefaultValue = false)] internal string Username { get; set; }
    }

    [DataContract(Name = "BasicAuthenticationInputDC", Namespace = "http://www.solradex.com/CS/2015/03")]
    internal class BasicAuthenticationInputDC : IExtensibleDataObject
    {
        public ExtensionDataObject ExtensionData { get; set; }
        [DataMember(IsRequired = true, EmitDefaultValue = false)] internal string UserName { get; set; }
        [DataMember(IsRequired = true, EmitDefaultValue = false)] internal string Password { get; set; }
    }

    [DataContract(Name = "DigestAuthenticationInputDC", Namespace = "http://www.solradex.com/CS/2015/03")]
    internal class DigestAuthenticationInputDC : IExtensibleDataObject
    {
        public ExtensionDataObject ExtensionData { get; set; }
        [DataMember(IsRequired = true, EmitDefaultValue = false)] internal string UserName { get; set; }
        [DataMember(IsRequired = true, EmitDefaultValue = false)] internal string Ticket { get; set; }
        [DataMember(IsRequired = true, EmitDefaultValue = false)] internal string Digest { get; set; }
    }

    [DataContract(Name = "UserIdentityDC", Namespace = "http://www.solradex.com/CS/2015/03")]
    internal class UserIdentityDC : IExtensibleDataObject
    {
        public ExtensionDataObject ExtensionData { get; set; }
        [DataMember] internal string Username { get; set; }
        [DataMember] internal string SecurityToken { get; set; }
    }
}
