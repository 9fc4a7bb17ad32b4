/*
 * Defines the sort direction enum and one ordering entry: entity and property names, a position, a
 * direction, and a flag for ordering by row number.
 */
using SolraDex.AlyCE.Common.Interfaces;
using SolraDex.AlyCE.MetaData.Resources;
using SolraDex.AlyCE.RepositoryModel;
using SolraDex.AlyCE.Shared.Resources;

namespace SolraDex.AlyCE.MetaData.Descriptors {
  public enum OrderingMode {
    Ascending,
    Descending
  }

  public interface IOrderingInfoDescriptor {
    string EntityName { get; set; }
    string PropertyName { get; set; }
    int Position { get; set; }
    OrderingMode OrderMode { get; set; }

    bool IsRowNumber { get; set; }
  }
}
