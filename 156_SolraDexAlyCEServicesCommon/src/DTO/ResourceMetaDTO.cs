/*
 * Describes a resource by name, type and entity name, with lists of property and relation
 * descriptors, as a data contract.
 */
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace SolraDex.AlyCE.Services.Common.DTO {
    [DataContract(Namespace = "")]
    public class ResourceMetaDTO : BaseDTO {
        [DataMember]
        public string Name { get; set; }
        [DataMember]
        public string Type { get; set; }
        [DataMember]
        public string EntityName { get; set; }
        [DataMember]
        public List<ResourceMetaPropertyDTO> Properties { get; set; }
        [DataMember]
        public List<ResourceMetaRelationDTO> Relations { get; set; }

        /// <summary>
        /// Both lists start empty so callers can add to them without a null check, but a serializer
        /// that bypasses constructors can still leave them null.
        /// </summary>
        public ResourceMetaDTO() {
            this.Properties = new List<ResourceMetaPropertyDTO>();
            this.Relations = new List<ResourceMetaRelationDTO>();
        }

        public override string ToString() {
            // Only Name and Type appear in this text.
            return string.Format("Name: {0}, Type: {1}", this.Name, this.Type);
        }
    }
}
