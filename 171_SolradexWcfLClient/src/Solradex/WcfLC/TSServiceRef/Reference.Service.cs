// Missing generated WCF proxy pieces (service reference TSServiceRef), written from their callers: the licence
// service contract, its client and the off-line validation result.
namespace Solradex.WcfLC.TSServiceRef {
    using System.Runtime.Serialization;
    using System;

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Name="OffLineValidationResult", Namespace="http://schemas.datacontract.org/2004/07/Solradex.WcfLSLib")]
    [System.SerializableAttribute()]
    public class OffLineValidationResult : object, System.Runtime.Serialization.IExtensibleDataObject {

        [System.NonSerializedAttribute()]
        private System.Runtime.Serialization.ExtensionDataObject extensionDataField;

        [global::System.ComponentModel.BrowsableAttribute(false)]
        public System.Runtime.Serialization.ExtensionDataObject ExtensionData {
            get { return this.extensionDataField; }
            set { this.extensionDataField = value; }
        }

        [System.Runtime.Serialization.DataMemberAttribute()]
        public string xmlError { get; set; }

        [System.Runtime.Serialization.DataMemberAttribute()]
        public string xmlResponse { get; set; }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.ServiceModel.ServiceContractAttribute(ConfigurationName="TSServiceRef.ITSLicenceService")]
    public interface ITSLicenceService {

        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/ITSLicenceService/Ping", ReplyAction="http://tempuri.org/ITSLicenceService/PingResponse")]
        bool Ping();

        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/ITSLicenceService/ValidateLicence", ReplyAction="http://tempuri.org/ITSLicenceService/ValidateLicenceResponse")]
        Solradex.WcfLC.TSServiceRef.ValidationResult ValidateLicence(Solradex.WcfLC.TSServiceRef.SenderInfo senderInfo, string xmlIn);

        [System.ServiceModel.OperationContractAttribute(Action="http://tempuri.org/ITSLicenceService/ValidateOfflineLicence", ReplyAction="http://tempuri.org/ITSLicenceService/ValidateOfflineLicenceResponse")]
        Solradex.WcfLC.TSServiceRef.OffLineValidationResult ValidateOfflineLicence(string portalXmlOut);
    }

    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public partial class TSLicenceServiceClient : System.ServiceModel.ClientBase<Solradex.WcfLC.TSServiceRef.ITSLicenceService>, Solradex.WcfLC.TSServiceRef.ITSLicenceService {

        public TSLicenceServiceClient(System.ServiceModel.Channels.Binding binding, System.ServiceModel.EndpointAddress remoteAddress) :
                base(binding, remoteAddress) {
        }

        public bool Ping() {
            return base.Channel.Ping();
        }

        public Solradex.WcfLC.TSServiceRef.ValidationResult ValidateLicence(Solradex.WcfLC.TSServiceRef.SenderInfo senderInfo, string xmlIn) {
            return base.Channel.ValidateLicence(senderInfo, xmlIn);
        }

        public Solradex.WcfLC.TSServiceRef.OffLineValidationResult ValidateOfflineLicence(string portalXmlOut) {
            return base.Channel.ValidateOfflineLicence(portalXmlOut);
        }
    }
}
