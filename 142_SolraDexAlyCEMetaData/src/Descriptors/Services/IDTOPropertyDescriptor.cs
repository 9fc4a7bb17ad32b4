/*
 * Maps one DTO property to an entity property, naming both sides and holding the entity property
 * descriptor.
 */
using SolraDex.AlyCE.Common.Interfaces;
using SolraDex.AlyCE.MetaData.Resources;
using SolraDex.AlyCE.RepositoryModel.Services;

namespace SolraDex.AlyCE.MetaData.Descriptors.Services {
  public interface IDTOPropertyDescriptor {
    string DTOName { get; set; }
    string PropertyName { get; set; }
    string EntityName { get; set; }
    string EntityPropertyName { get; set; }
    IPropertyDescriptor EntityPropertyDescriptor { get; set; }
  }

}
