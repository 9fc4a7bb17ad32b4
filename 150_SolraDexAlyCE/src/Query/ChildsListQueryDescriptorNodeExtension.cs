/*
 * Looks up a child node by property name, or by property and entity name, with ordinal string
 * Equals. A null list or no match gives null, and two or more matches make SingleOrDefault throw
 * InvalidOperationException.
 */
using System;
using System.Linq;

namespace SolraDex.AlyCE.Query
{
    public static class ChildsListQueryDescriptorNodeExtension
    {
        public static QueryDescriptorNode Find(this Utilities.ChildsList<QueryDescriptorNode> list, string propertyName)
        {
            if (list == null)
                return null;
            return list.SingleOrDefault(p => p.PropertyName.Equals(propertyName));
        }
        public static QueryDescriptorNode Find(this Utilities.ChildsList<QueryDescriptorNode> list, string propertyName, string entityName)
        {
            if (list == null)
                return null;
            return list.SingleOrDefault(p => p.PropertyName.Equals(propertyName) && p.EntityName.Equals(entityName));
        }
    }
}
