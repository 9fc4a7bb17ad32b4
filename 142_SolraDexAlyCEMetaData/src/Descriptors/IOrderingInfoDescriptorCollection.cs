/*
 * Ordering entries as a collection of the concrete OrderingInfoDescriptor, while the indexer and
 * Find return the interface.
 */
using System.Collections.Generic;
using SolraDex.AlyCE.Common.Interfaces;
using SolraDex.AlyCE.MetaData.Resources;
using SolraDex.AlyCE.RepositoryModel;

namespace SolraDex.AlyCE.MetaData.Descriptors {
  public interface IOrderingInfoDescriptorCollection : ICollection<OrderingInfoDescriptor> {
    IOrderingInfoDescriptor this[int index] { get; }
    IOrderingInfoDescriptor Find(string key);
  }
}
