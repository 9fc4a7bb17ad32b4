using System;
using SolraDex.AlyCE.Query;

namespace SolraDex.AlyCE.UI.Components
{
    internal static class EnhQueryNodeMapper
    {
        /// <summary>
        /// Copies select-element settings (alias, order, hidden) and node metadata into a new
        /// EnhQueryNode.
        /// </summary>
        internal static EnhQueryNode Map( this QueryDescriptorSelectElement elem )
        {
            if (elem == null)
            {
                throw new ArgumentNullException("elem");
            }

            QueryDescriptorNode node = elem.Node;
            return new EnhQueryNode(elem.Alias)
            {
                // Node info
                Description = node.Description,
                OrderType = elem.OrderType,
                Hidden = elem.Hidden,

                Type = node.ActualFieldType,

                DefaultValue = node.PropertyDescriptor.DefaultValue,
                RangeValueList = node.RangeValueList,

                // Descriptor info
                EntityName = node.EntityName,
                PropertyName = node.PropertyName,
                IsKey = node.IsKey,
            };
        }

    }
}
