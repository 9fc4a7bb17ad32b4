/*
 * Three required descriptions (short, full and a single info line), serialized with object
 * references preserved so a shared instance is written once.
 */
using System.Runtime.Serialization;
using SolraDex.AlyCE.MetaData.Validations;

namespace SolraDex.AlyCE.MetaData.Descriptors
{
    [DataContract(IsReference = true)]
    public class Descriptions : IDescriptions
    {
        [DataMember]
        [Mandatory()]
        public string ShortDescription { get; set; }
        [DataMember]
        [Mandatory()]
        public string Description { get; set; }
        [DataMember]
        [Mandatory()]
        public string InfoLine { get; set; }
    } 
}
