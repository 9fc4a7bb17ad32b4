/*
 * Extends the component and context search with a group id, nullable so that a search can leave it
 * without a value.
 */
using SolraDex.AlyCE.Common.Interfaces;
using SolraDex.AlyCE.MetaData.Resources;
using SolraDex.AlyCE.RepositoryModel;

namespace SolraDex.AlyCE.MetaData.Descriptors {
  public interface IComponentSettingsSearchDescriptor : IComponentSettingsBaseSearchDescriptor {
    int? IdGruppo { get; set; }
  }
}
