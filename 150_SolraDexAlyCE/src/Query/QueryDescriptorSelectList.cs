/*
 * Keeps a descriptor's select columns. Add and AddHidden first look for an existing element with
 * Find, so a node already present is returned rather than added twice. Removal leaves the node on
 * the parent descriptor unless the caller asks to drop it.
 */
using System;

namespace SolraDex.AlyCE.Query
{
    public class QueryDescriptorSelectList
        : QueryDescriptorBaseElementList<QueryDescriptorSelectElement>
    {
        internal QueryDescriptorSelectList(QueryDescriptor parent)
            : base(parent)
        {
        }

        protected override QueryDescriptorSelectElement InternalCreateElement(
            QueryDescriptorSelectElement item)
        {
            if (item == null)
            {
                throw new ArgumentNullException("item");
            }
            // The node is registered on the parent descriptor and the copy takes the returned
            // node, so an element never points at a node outside its own descriptor; ordering
            // settings and an alias assigned to the item's node are carried over.
            QueryDescriptorNode node = Parent.AddElement(item.Node);
            return new QueryDescriptorSelectElement(node, item.Node.InternalAliasSelect ?? node.InternalAliasSelect, item.Hidden) {
                OrderType = item.OrderType,
                OrderPriority = item.OrderPriority
            };
        }

        public override bool Remove(QueryDescriptorSelectElement item)
        {
            // Only the select entry goes; the node stays registered on the parent descriptor.
            return Remove(item, false);
        }

        public bool Remove(QueryDescriptorSelectElement item, bool removeNodeFromRoot)
        {
            if (!base.Remove(item))
            {
                return false;
            }
            // Reached only when the item was in the list, so a failed removal never touches the
            // parent.
            if (removeNodeFromRoot)
            {
                Parent.RemoveElement(item.Node);
            }
            return true;
        }

        public QueryDescriptorSelectElement Add(QueryDescriptorNode node)
        {
            return Add(node, null);
        }

        public QueryDescriptorSelectElement Add(QueryDescriptorNode node, string alias)
        {
            QueryDescriptorSelectElement selectElement = Find(node);
            if (selectElement == null)
            {
                selectElement = new QueryDescriptorSelectElement(node, alias, false);
                base.Add(selectElement);
                // The stored element may not be the instance built above, so it is fetched again.
                selectElement = Find(node);
            }
            else if (selectElement.Hidden)
            {
                // A hidden element is revealed and takes the new alias, even null. A visible one
                // is returned with its own alias unchanged.
                selectElement.Hidden = false;
                selectElement.Alias = alias;
            }
            return selectElement;
        }

        public QueryDescriptorSelectElement AddHidden(QueryDescriptorNode node)
        {
            QueryDescriptorSelectElement selectElement = Find(node);
            if (selectElement == null)
            {
                // Reached only when nothing matches; an existing visible element is not made
                // hidden.
                selectElement = new QueryDescriptorSelectElement(node, true);
                base.Add(selectElement);
                selectElement = Find(node);
            }
            return selectElement;
        }

        public QueryDescriptorSelectElement Find(QueryDescriptorNode node)
        {
            foreach (QueryDescriptorSelectElement selectElement in this)
            {
                // Matching is by node alias with case-sensitive Equals, so two node instances with
                // the same alias count as one, and the first match wins.
                if (selectElement.Node.Alias.Equals(node.Alias))
                {
                    return selectElement;
                }
            }
            return null;
        }
    }
}
