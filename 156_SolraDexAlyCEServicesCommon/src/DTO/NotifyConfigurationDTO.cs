/*
 * Data contract for INotifyConfigurationDTO holding a URL, a RequestType and an optional
 * activation id that is null when absent.
 */
using System.Runtime.Serialization;

namespace SolraDex.AlyCE.Services.Common.DTO {
    [DataContract(Namespace = "")]
    public class NotifyConfigurationDTO : INotifyConfigurationDTO {
        [DataMember]
        public string Url { get; set; }

        [DataMember]
        public RequestType RequestType { get; set; }

        [DataMember]
        public int? ActivationId { get; set; }
    }
}
