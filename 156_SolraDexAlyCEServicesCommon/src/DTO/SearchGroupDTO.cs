/*
 * Serializable search request made of filter items, per-property ordering and paging. Map turns
 * only the items into a domain SearchGroup; ordering and paging are not carried over. Clone copies
 * the request with its items cloned one by one.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Runtime.Serialization;
using SolraDex.AlyCE.Common;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.LongOperationEngine;
using SolraDex.AlyCE.Services.Internal;

namespace SolraDex.AlyCE.Services.Common.DTO
{
    [DataContract(Namespace = "")]
    public class SearchGroupDTO : ICloneable
    {
        /// <summary>
        /// Both collections start empty, so a new DTO can be filled without null checks.
        /// DataContractSerializer skips constructors, so deserialized instances can still hold null
        /// here.
        /// </summary>
        public SearchGroupDTO()
        {
            Items = new List<SearchElementDTO>();
            OrderingProperties = new Dictionary<string, SearchResultOrderMode>();
        }
        [DataMember]
        public List<SearchElementDTO> Items { get; set; }

        [DataMember]
        public Dictionary<string, SearchResultOrderMode> OrderingProperties { get; set; }

        [DataMember]
        public int PageSize { get; set; }

        [DataMember]
        public int PageNumber { get; set; }


        public static SearchGroup Map(SearchGroupDTO dto)
        {
            // A null Items list maps to an empty SearchGroup instead of throwing.
            var items = dto.Items ?? new List<SearchElementDTO>(0);

            var result = new SearchGroup ();
            for (var i = 0; i < items.Count; i++)
            {
                var item = items[i];

                var node = new SearchElement
                           {
                               Operator = item.Operator,
                               PropertyName = item.PropertyName,
                               Comparer = item.Comparer,
                               Value = item.Value
                           };

                // The first element has no preceding condition to join, so its operator is forced
                // to Undefined. For example, items [Or A, And B] become [A, And B].
                if (i == 0)
                { node.Operator = SearchLogicalOperators.Undefined; }

                result.Add (node);
            }

            return result;
        }

        public object Clone()
        {
            // MemberwiseClone copies PageSize and PageNumber, but the copy shares the
            // OrderingProperties dictionary with the original; only Items is rebuilt below.
            SearchGroupDTO retval = (SearchGroupDTO)this.MemberwiseClone();

            if (this.Items != null)
            {
                // Each element is replaced by the result of its own Clone. A null Items list stays
                // null in the copy, as MemberwiseClone left it.
                var items = this.Items.Select(i => (SearchElementDTO)i.Clone())
                    .Cast<SearchElementDTO>()
                    .ToList();
                retval.Items = items;
            }
            return retval;
        }
    }
}
