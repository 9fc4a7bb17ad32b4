/*
 * A mutable list of business-name strings, also usable as IBizNameList; the list constructor wraps
 * the given list rather than copying it.
 */
using System.Collections.Generic;
using System.Collections.ObjectModel;

namespace SolraDex.AlyCE.MetaData.Descriptors
{
    public class BizNameCollection : Collection<string>, IBizNameList
    {
        public BizNameCollection()
        {
        }

        public BizNameCollection(IList<string> bizNames) : base(bizNames)
        {
        }
    }
}
