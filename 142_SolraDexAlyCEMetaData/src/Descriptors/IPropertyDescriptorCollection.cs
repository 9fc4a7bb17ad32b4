/*
 * Property descriptors as a collection with index access and two single-item lookups: Find by key
 * and FindByCol by column name.
 */
using System.Collections.Generic;
using SolraDex.AlyCE.Common.Interfaces;
using SolraDex.AlyCE.MetaData.Caching;
using SolraDex.AlyCE.MetaData.Resources;
using SolraDex.AlyCE.RepositoryModel;

namespace SolraDex.AlyCE.MetaData.Descriptors {
  public interface IPropertyDescriptorCollection : ICollection<IPropertyDescriptor> {
    IPropertyDescriptor this[int index] { get; }
    IPropertyDescriptor Find(string key);
    IPropertyDescriptor FindByCol(string colName);
  }
}
