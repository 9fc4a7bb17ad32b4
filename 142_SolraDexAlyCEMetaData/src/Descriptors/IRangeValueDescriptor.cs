/*
 * One entry of a range: its range name, code and value, an ordering number, a default flag, a
 * removal flag and a description.
 */
using SolraDex.AlyCE.Common.Interfaces;
using SolraDex.AlyCE.MetaData.Resources;
using SolraDex.AlyCE.RepositoryModel;

namespace SolraDex.AlyCE.MetaData.Descriptors {
  public interface IRangeValueDescriptor {
    string RangeName { get; set; }
    string RangeCode { get; set; }
    string RangeValue { get; set; }
    int NumOrder { get; set; }
    bool IsDefault { get; set; }

    bool IsRemoved { get; set; }

    string Description { get; set; }
  }
}
