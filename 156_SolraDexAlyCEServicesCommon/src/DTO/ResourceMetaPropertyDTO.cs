/*
 * Describes one resource property alongside the entity property it maps to, with key and mandatory
 * flags and an optional range of allowed values; ToString reports only the DTO-side name, type and
 * flags.
 */
using System;
using System.Runtime.Serialization;

namespace SolraDex.AlyCE.Services.Common.DTO
{
    [DataContract(Namespace = "")]
    public class ResourceMetaPropertyDTO
    {
        [DataMember]
        public string PropertyName { get; set; }

        [DataMember]
        public string PropertyType { get; set; }

        [DataMember]
        public bool IsKey { get; set; }

        [DataMember]
        public bool Mandatory { get; set; }

        [DataMember]
        public string EntityPropertyName { get; set; }

        [DataMember]
        public string EntityPropertyType { get; set; }

        [DataMember]
        public ResourceMetaRangeValueDTO RangeValue { get; set; }

        public override String ToString()
        {
            return String.Format("PropertyName: {0}, PropertyType: {1}, IsKey: {2}, Mandatory: {3}", PropertyName, PropertyType, IsKey, Mandatory);
        }
    }
}
