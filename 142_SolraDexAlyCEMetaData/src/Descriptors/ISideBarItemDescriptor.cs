/*
 * A read-only sidebar item with its own id, a parent id and a caption.
 */
using SolraDex.AlyCE.Common.Interfaces;
using SolraDex.AlyCE.MetaData.Resources;
using SolraDex.AlyCE.RepositoryModel;

namespace SolraDex.AlyCE.MetaData.Descriptors {
  public interface ISideBarItemDescriptor {
    int ItemId { get; }
    int ParentId { get; }
    string Caption { get; }
  }
}
