/*
 * Links a principal DTO to a related DTO by name and by descriptor, names the navigation property
 * on the DTO and entity sides, and flags external relations.
 */
using SolraDex.AlyCE.Common.Interfaces;
using SolraDex.AlyCE.MetaData.Resources;
using SolraDex.AlyCE.RepositoryModel.Services;

namespace SolraDex.AlyCE.MetaData.Descriptors.Services {
  public interface IDTORelationDescriptor {
    string PrincipalDTOName { get; set; }
    IDTODescriptor PrincipalDTO { get; set; }
    string RelatedDTOName { get; set; }
    IDTODescriptor RelatedDTO { get; set; }
    string DTOPrincipalNavigationPropertyName { get; set; }
    string EntityPrincipalNavigationPropertyName { get; set; }
    bool IsExternal { get; set; }
  }
}
