/*
 * Data contract that pairs a lookup value with its description, both strings, and does not derive
 * from BaseDTO.
 */
using System.Runtime.Serialization;

namespace SolraDex.AlyCE.Services.Common.DTO
{
    [DataContract(Namespace = "")]
    public class LookupRangeValueItemDTO
    {
        [DataMember]
        public string Value { get; set; }

        [DataMember]
        public string Description { get; set; }
    }
}
