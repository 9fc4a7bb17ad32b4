/*
 * Data contract describing one lookup by name, description and Href string; unlike most DTOs shown
 * here, it does not derive from BaseDTO.
 */
using System.Runtime.Serialization;

namespace SolraDex.AlyCE.Services.Common.DTO
{
    [DataContract(Namespace = "")]
    public class LookupItemDTO 
    {	
        [DataMember]
        public string LookupName { get; set; }

        [DataMember]
        public string Description { get; set; }

        [DataMember]
        public string Href { get; set; }
    }
}
