/*
 * Holds the range values named by RangeName, which DescriptorProvider.Instance supplies once at
 * construction. A null or empty name leaves the list empty.
 */
using System.Collections.ObjectModel;
using System.Linq;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.MetaData.DescriptorsProvider;
using SolraDex.AlyCE.Protocol;

namespace SolraDex.AlyCE.DomainModel
{
  internal class RangeValueItemListInternal : ObservableCollection<RangeValueItem>, IRangeValueItemList
  {
    public RangeValueItemListInternal(string rangeName)
    {
      RangeName = rangeName;
      if (!string.IsNullOrEmpty(RangeName))
        InternalReset();
    }

    public string RangeName { get; private set; }
    public bool Contains(string value)
    {
      // Compares each item's string conversion with ==, so a match needs exact, case-sensitive
      // equality.
      return this.FirstOrDefault(i => (string)i == value) != null;
    }


    private void InternalReset()
    {
      Clear();
      foreach (var rangeValueItem in DescriptorProvider.Instance.GetRangeValueCollection(RangeName))
        Add(rangeValueItem);
    }


  }



}
