/*
 * Builds the search for typed text. It searches the set named after the entity root, fetches a
 * one-row page ordered on the display property, and compares that property with the configured
 * comparer. Filter nodes from the owner are then appended, so results stay inside the owner's
 * current filter.
 */
using System;
using System.Globalization;
using SolraDex.AlyCE.Common;
using SolraDex.AlyCE.UI.Common.Components.Controls;
using SolraDex.AlyCE.UI.Common.Models;

namespace SolraDex.AlyCE.UI.Common.Binders.Converters
{
    public class GenericEntitySearchConverter : BaseEntitySearchConverter
    {
        public GenericEntitySearchConverter(IHasFilterInfo filterInfo, String entityRootName, String propertyName)
            : base(filterInfo, entityRootName, propertyName)
        {
        }

        public override SimpleSearchRequestInfo CreateSearch(object keyElement, CultureInfo culture)
        {
            if (keyElement == null)
                throw new ArgumentNullException("keyElement");

            // For example, an EntityRootName of "Order" searches the set "OrderSet". Only one row
            // is requested, because Decode takes just the first.
            var search = new SimpleSearchRequestInfo(string.Format("{0}Set", EntityRootName))
                {
                    EnablePaging = true,
                    Paging = new PagingInfo
                        {
                            PageSize = 1
                        }
                };

            // The sort direction decides which match comes first when the comparer matches several
            // rows.
            var orderMode = Descending
                               ? SearchResultOrderMode.Descending
                               : SearchResultOrderMode.Ascending;

            search.OrderingProperties.Add(PropertyName, orderMode);
            search.AddSearch(PropertyName, SearchComparer, keyElement);

            var info = TryExtractFilterInfo();
            if (info == null)
                return search;

            // Every node is added unchanged, whatever its kind.
            foreach (var node in info.Filters)
            {
                search.AddSearch(node);
            }

            return search;
        }
    }
}
