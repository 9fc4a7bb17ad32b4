/*
 * A deserialization level tied to an entity, adding EntityName to the inherited name and level
 * strings.
 */
using SolraDex.AlyCE.Common.Interfaces;
using SolraDex.AlyCE.MetaData.Resources;
using SolraDex.AlyCE.RepositoryModel;

namespace SolraDex.AlyCE.MetaData.Descriptors {
  public interface IDeserializationLevelDescriptor : IAvailableDeserializationLevel {
    string EntityName { get; set; }
  }
}
