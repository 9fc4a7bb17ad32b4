/*
 * A named range of allowed values and their descriptions, kept in two string lists.
 */
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace SolraDex.AlyCE.Services.Common.DTO
{
    [DataContract(Namespace = "")]
    public class ResourceMetaRangeValueDTO
    {
        /// <summary>
        /// Both lists start empty, so a newly constructed instance exposes empty lists instead of
        /// null.
        /// </summary>
        public ResourceMetaRangeValueDTO()
        {
            AllowedValues = new List<string>();
            AllowedValuesDescription = new List<string>();
        }

        [DataMember]
        public string Name { get; set; }

        [DataMember]
        public List<string> AllowedValues { get; set; }

        [DataMember]
        public List<string> AllowedValuesDescription { get; set; }

        public override string ToString()
        {
            return string.Format("Name: {0}", Name);
        }
    }
}
