/*
 * Fluent extension helpers that adjust the Hidden flag of an EnhQueryProvider's query nodes in
 * place and return the same provider, so calls can be chained. Some rules hide nodes, by
 * descriptor order or by invisible grid columns. Others reveal nodes, either those named by a
 * search filter or enough to reach a minimum visible count. Each call sees the flags left by the
 * previous one, so the order of a chain decides the result; a minimum applied last, for example,
 * is counted after a filter has revealed its nodes.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using SolraDex.AlyCE.Common;
using SolraDex.AlyCE.Common.Diagnostics;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.MetaData.DescriptorsProvider;
using SolraDex.AlyCE.Shared.Diagnostics;
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Columns;
using SolraDex.AlyCE.Query;
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid;
using SolraDex.AlyCE.UI.Common.Helpers;

namespace SolraDex.AlyCE.UI.Components
{
    public static class EnhQueryProviderExtensions
    {
        #region Members

        private static readonly ILogManager Logger = SolraDex.AlyCE.Common.Diagnostics.LogManager.Current;

        #endregion

        #region Public static methods

        /// <summary>
        /// Creates an instance of EnhQueryProvider
        /// </summary>
        /// <param name="descriptor">The query descriptor metadata</param>
        /// <param name="identifier">The custom identifier</param>
        /// <returns>A new instance of EnhQueryProvider as <see cref="EnhQueryProvider"/></returns>
        public static EnhQueryProvider CreateEnhQueryProvider(this QueryDescriptor descriptor, string identifier)
        {
            return EnhQueryProvider.Create(identifier, descriptor);
        }

        /// <summary>
        /// Makes the default QueryNodes.
        /// <para>Returns the same <paramref name="provider"/> instance.</para>
        /// </summary>
        public static EnhQueryProvider AsDefault(this EnhQueryProvider provider)
        {
            if (provider == null)
            {
                throw new ArgumentNullException("provider");
            }

            // DataContext must be the QueryDescriptor the provider was built from, because each
            // node's alias is looked up in it.
            QueryDescriptor qd = (QueryDescriptor)provider.DataContext;
            foreach (EnhQueryNode n in provider.QueryNodes)
            {
                // Key nodes and nodes already hidden keep their state, so this pass can only hide
                // nodes, never reveal them.
                if (n.IsKey ||
                    n.Hidden)
                {
                    continue;
                }

                var descr = qd.GetNode(n.Alias).PropertyDescriptor;
                if (descr.IsDescription)
                {
                    continue;
                }

                // A property with Order 0 is hidden, and any other order leaves the node visible.
                // Description properties were skipped above and stay visible.
                bool hidden = descr.Order == 0;
                n.Hidden = hidden;
            }
            return provider;
        }

        /// <summary>
        /// Applies the <paramref name="layout"/> to <paramref name="provider"/>.
        /// <para>Returns the same <paramref name="provider"/> instance.</para>
        /// </summary>
        public static EnhQueryProvider Without(this EnhQueryProvider provider, GridLayout layout)
        {
            if (provider == null)
            {
                throw new ArgumentNullException("provider");
            }

            if (layout == null)
            {
                return provider;
            }

            foreach (BaseColumn b in layout.Cols)
            {
                // Every column in the layout must be a QueryColumn, or the cast throws.
                QueryColumn qr = (QueryColumn)b;
                if (qr.Visible)
                {
                    // Visible
                    continue;
                }

                string name = qr.Alias;
                // SingleOrDefault throws if two nodes share the alias, and a column with no
                // matching node is ignored.
                var node = provider.QueryNodes.SingleOrDefault(n => object.Equals(n.Alias, name));
                if (node != null)
                {
                    node.Hidden = true;

                    if (Logger.IsInfoEnabled())
                    {
                        Logger.Info("EnhQueryNode '{0}' set as 'Hidden' from GridLayout info", name);
                    }
                }
            }

            return provider;
        }

        /// <summary>
        /// Applies the <paramref name="filter"/> to <paramref name="provider"/>.
        /// <para>Returns the same <paramref name="provider"/> instance.</para>
        /// </summary>
        public static EnhQueryProvider With(this EnhQueryProvider provider, SearchGroup filter)
        {
            if (provider == null)
            {
                throw new ArgumentNullException("provider");
            }

            if (filter == null)
            {
                return provider;
            }

            // Only nodes hidden on entry are candidates. The list is taken once, so nodes revealed
            // during the loop stay in it but are already visible.
            var hiddenNodes = provider.QueryNodes.Where(n => n.Hidden).ToList();
            foreach (SearchNode node in filter)
            {
                // Filter nodes with no property name, such as an empty group, are skipped.
                string alias = FindPropertyName(node);
                if (string.IsNullOrEmpty(alias))
                {
                    continue;
                }

                // Match property names
                foreach (EnhQueryNode n in hiddenNodes)
                {
                    // Aliases must equal the filter's property name exactly, and only the first
                    // hidden match is revealed for each filter node.
                    if (object.Equals(n.Alias, alias))
                    {
                        // Visible
                        n.Hidden = false;
                        break;
                    }
                }
            }

            return provider;
        }

        private static string FindPropertyName(SearchNode node)
        {
            if (node == null)
            {
                throw new ArgumentNullException("node");
            }

            // A leaf element gives its property name directly. A group yields only its first
            // child's name, recursing into nested groups, or an empty string when it has no
            // children. A node that is neither type fails the cast.
            SearchElement element = node as SearchElement;
            if (element != null)
            {
                return element.PropertyName;
            }
            else
            {
                foreach (SearchNode child in (SearchGroup)node)
                {
                    return FindPropertyName(child);
                }
                return string.Empty;
            }
        }

        /// <summary>
        /// Applies a number of <paramref name="minItemsToTake"/> to be 'Hidden == false'.
        /// <para>Returns the same <paramref name="provider"/> instance.</para>
        /// </summary>
        public static EnhQueryProvider AtLeast(this EnhQueryProvider provider, int minItemsToTake)
        {
            if (provider == null)
            {
                throw new ArgumentNullException("provider");
            }
 
            // Zero or negative minimums are rejected rather than treated as a no-op.
            if (minItemsToTake <= 0)
            {
                throw new ArgumentException("minItemsToTake should be greater than 0", "minItemsToTake");
            }

            IList<EnhQueryNode> items = provider.QueryNodes;
            int visibleCount = items.Count(n => !n.Hidden);
            if (visibleCount >= minItemsToTake)
            {
                return provider;
            }

            // Reveals the first hidden nodes in list order. For example, with 6 nodes, 2 visible
            // and a minimum of 5, take is 3 and the first three hidden nodes are unhidden. If only
            // 2 nodes are hidden, Take returns both and the visible count stays below the minimum.
            int take = minItemsToTake - visibleCount;
            var temp = items.Where(n => n.Hidden).Take(take);
            foreach (EnhQueryNode n in temp)
            {
                n.Hidden = false;
            }

            return provider;
        }

        #endregion
    }
}
