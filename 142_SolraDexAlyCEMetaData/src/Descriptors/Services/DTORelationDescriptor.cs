/*
 * Describes a relation from a principal DTO to a related DTO, each held by name and as an
 * IDTODescriptor, along with the navigation property names on the DTO and entity sides and an
 * IsExternal flag.
 */
using System.ComponentModel.DataAnnotations;
using SolraDex.AlyCE.MetaData.Validations;

namespace SolraDex.AlyCE.MetaData.Descriptors.Services
{
    public class DTORelationDescriptor : IDTORelationDescriptor
    {
        #region Public Properties

        [Mandatory]
        [MaxLength(50)]
        public string PrincipalDTOName { get; set; }

        [Mandatory]
        public IDTODescriptor PrincipalDTO { get; set; }

        [Mandatory]
        [MaxLength(50)]
        public string RelatedDTOName { get; set; }

        [Mandatory]
        public IDTODescriptor RelatedDTO { get; set; }

        /// <summary>
        /// The two navigation property names allow 100 characters, twice the 50 allowed for the DTO
        /// names.
        /// </summary>
        [Mandatory]
        [MaxLength(100)]
        public string DTOPrincipalNavigationPropertyName { get; set; }

        [Mandatory]
        [MaxLength(100)]
        public string EntityPrincipalNavigationPropertyName { get; set; }

        [Mandatory]
        public bool IsExternal { get; set; }

        #endregion Public Properties
    }
}
