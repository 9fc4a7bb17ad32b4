/*
 * Describes a DTO by name and kind, bound to an entity both by name and by descriptor, with its
 * property and relation lists and activation info.
 */
using System.Collections.Generic;
using SolraDex.AlyCE.Common;
using SolraDex.AlyCE.Common.Interfaces;
using SolraDex.AlyCE.MetaData.Resources;
using SolraDex.AlyCE.RepositoryModel.Services;
using SolraDex.AlyCE.Shared;

namespace SolraDex.AlyCE.MetaData.Descriptors.Services {
  public interface IDTODescriptor {
    string DTOName { get; set; }
    EmbeddedDTOTypeEnum DTOType { get; set; }
    string EntityName { get; set; }
    IEntityDescriptor Entity { get; set; }
    IList<IDTOPropertyDescriptor> Properties { get; set; }
    IList<IDTORelationDescriptor> Relations { get; set; }
    IActivationInfo ActivationInfo { get; set; }
  }
}
