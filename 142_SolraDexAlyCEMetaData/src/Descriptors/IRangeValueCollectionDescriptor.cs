/*
 * A named set of range values owned by a component, with a base value type and a removal flag, as
 * published and deleted by IDescriptorDal.
 */
using SolraDex.AlyCE.Common.Interfaces;
using SolraDex.AlyCE.MetaData.Resources;
using SolraDex.AlyCE.Protocol;
using SolraDex.AlyCE.RepositoryModel;

namespace SolraDex.AlyCE.MetaData.Descriptors {
  public interface IRangeValueCollectionDescriptor {
    IRangeValueDescriptorCollection RangeValues { get; set; }
    string RangeName { get; set; }
    string ComponentName { get; set; }
    RangeValueType RangeBaseType { get; set; }

    bool IsRemoved { get; set; }
  }
}
