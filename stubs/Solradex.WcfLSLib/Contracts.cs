// Stand-in for Solradex.WcfLSLib (licence server library, not in the code base): the data the licence service
// exchanges, with the names and fields its callers (171 and its service reference) use.
using System.Runtime.Serialization;

namespace Solradex.WcfLSLib
{
    public enum SignatureStatus
    {
        Unknow = 0
    }

    [DataContract]
    public class SenderInfo
    {
        [DataMember] public string ProductId { get; set; }
        [DataMember] public string ProductPwd { get; set; }
        [DataMember] public string AppInstanceUId { get; set; }
        [DataMember] public string AppCurrentUserName { get; set; }
        [DataMember] public string CustomerName { get; set; }
        [DataMember] public string CustomerVatCode { get; set; }
    }

    [DataContract]
    public class ValidationResult
    {
        [DataMember] public string CompanyCode { get; set; }
        [DataMember] public string TermSignatureDescription { get; set; }
        [DataMember] public SignatureStatus TermSignatureStatus { get; set; }
        [DataMember] public string portalXmlIn { get; set; }
        [DataMember] public string xmlError { get; set; }
        [DataMember] public string xmlResponse { get; set; }
    }

    [DataContract]
    public class OffLineValidationResult
    {
        [DataMember] public string xmlError { get; set; }
        [DataMember] public string xmlResponse { get; set; }
    }
}
