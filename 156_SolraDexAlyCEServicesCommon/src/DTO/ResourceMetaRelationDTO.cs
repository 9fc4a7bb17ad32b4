/*
 * Describes one resource relation: its name and type on the DTO side and on the entity side, its
 * multiplicity, whether it is external, and the related resource's own metadata nested in Meta;
 * ToString omits the entity-side fields and Meta.
 */
using System.Runtime.Serialization;

namespace SolraDex.AlyCE.Services.Common.DTO
{
    [DataContract(Namespace = "")]
    public class ResourceMetaRelationDTO
    {
        [DataMember]
        public string RelationName { get; set; }

        [DataMember]
        public string RelationType { get; set; }

        [DataMember]
        public string EntityRelationName { get; set; }

        [DataMember]
        public string EntityRelationType { get; set; }

        [DataMember]
        public string Multiplicity { get; set; }

        [DataMember]
        public bool IsExternal { get; set; }

        [DataMember]
        public ResourceMetaDTO Meta { get; set; }

        public override string ToString()
        {
            return string.Format("RelationName: {0}, RelationType: {1}, Multiplicity: {2}, IsExternal: {3}", RelationName, RelationType, Multiplicity, IsExternal);
        }
    }
}
