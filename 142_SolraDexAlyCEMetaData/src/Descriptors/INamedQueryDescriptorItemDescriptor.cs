/*
 * A query descriptor that also carries a name, taken by the publish and delete named-query
 * methods.
 */
using SolraDex.AlyCE.Common.Interfaces;
using SolraDex.AlyCE.MetaData.Resources;
using SolraDex.AlyCE.RepositoryModel;

namespace SolraDex.AlyCE.MetaData.Descriptors {
  public interface INamedQueryDescriptorItemDescriptor : IQueryDescriptorItemDescriptor {
    string QueryName { get; set; }
  }
}
