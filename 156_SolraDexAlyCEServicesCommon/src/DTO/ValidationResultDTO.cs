/*
 * One validation message with its warning and error flags and, when ValidateDTO can resolve them,
 * the DTO name and DTO property it refers to.
 */
using System.Runtime.Serialization;

namespace SolraDex.AlyCE.Services.Common.DTO
{
    [DataContract(Namespace = "")]
    public class ValidationResultDTO
    {
        [DataMember]
        public string Message { get; set; }

        [DataMember]
        public bool IsWarning { get; set; }

        [DataMember]
        public bool IsError { get; set; }

        [DataMember]
        public string DTOName { get; set; }

        [DataMember]
        public string DTOPropertyName { get; set; }
    }
}
