/*
 * Relation descriptors as a collection with index access and a single lookup by string key.
 */
using System.Collections.Generic;
using SolraDex.AlyCE.Common.Interfaces;
using SolraDex.AlyCE.MetaData.Resources;
using SolraDex.AlyCE.RepositoryModel;

namespace SolraDex.AlyCE.MetaData.Descriptors {
  public interface IRelationDescriptorCollection : ICollection<IRelationDescriptor> {
    IRelationDescriptor this[int index] { get; }
    IRelationDescriptor Find(string key);
  }
}
