/*
 * Ordered list of sort rules that can also be used through a read-only interface. The interface
 * offers index access and lookup by property name.
 */
using System.Collections.ObjectModel;
using System.Linq;
using SolraDex.AlyCE.Common.Components.OData;

namespace SolraDex.AlyCE.MetaData.Descriptors
{
    public class OrderingInfoDescriptorCollection : Collection<OrderingInfoDescriptor>, IOrderingInfoDescriptorCollection
    {
        #region IOrderingInfoDescriptorCollection Members

        IOrderingInfoDescriptor IOrderingInfoDescriptorCollection.this[int index]
        {
            get
            {
                // Uses the base Collection indexer, so an index outside the list throws
                // ArgumentOutOfRangeException.
                return this[index];
            }
        }
        
        IOrderingInfoDescriptor IOrderingInfoDescriptorCollection.Find(string key)
        {
            // This is an ordinal, case-sensitive match that returns the first match in insertion
            // order, or null when nothing matches.
            return this.FirstOrDefault(prop => prop.PropertyName == key);
        }
        #endregion
    }
}
