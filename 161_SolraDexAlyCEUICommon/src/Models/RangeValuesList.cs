/*
 * Observable set of RangeValueItem entries; both constructors forward unchanged to the matching
 * BaseObservableSet constructor.
 */
using System.Collections.Generic;
using SolraDex.AlyCE.Protocol;

namespace SolraDex.AlyCE.UI.Common.Models
{
    /// <summary>
    /// collezione osservabile di intervalli di valori.
    /// </summary>
    public class RangeValuesList : BaseObservableSet<RangeValueItem>
    {
        public RangeValuesList() : base()
        {
        }

        public RangeValuesList(IEnumerable<RangeValueItem> enumerable) : base(enumerable)
        {
        }
    }
}
