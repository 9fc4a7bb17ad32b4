/*
 * A named deserialization level, a settable pair of strings, reused by entity descriptors' level
 * collections and by relations.
 */
using SolraDex.AlyCE.Common.Interfaces;
using SolraDex.AlyCE.MetaData.Resources;
using SolraDex.AlyCE.RepositoryModel;

namespace SolraDex.AlyCE.MetaData.Descriptors {
  public interface IAvailableDeserializationLevel {
    string DeserializationName { get; set; }
    string DeserializationLevel { get; set; }
  }
}
