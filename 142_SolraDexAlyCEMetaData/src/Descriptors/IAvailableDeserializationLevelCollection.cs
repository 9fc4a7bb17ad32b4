/*
 * A collection of deserialization levels that adds read-only positional access and a single-item
 * lookup by string key on top of ICollection.
 */
using System.Collections.Generic;
using SolraDex.AlyCE.Common.Interfaces;
using SolraDex.AlyCE.MetaData.Resources;
using SolraDex.AlyCE.RepositoryModel;

namespace SolraDex.AlyCE.MetaData.Descriptors {
  public interface IAvailableDeserializationLevelCollection : ICollection<IAvailableDeserializationLevel> {
    IAvailableDeserializationLevel this[int index] { get; }
    IAvailableDeserializationLevel Find(string key);
  }
}
