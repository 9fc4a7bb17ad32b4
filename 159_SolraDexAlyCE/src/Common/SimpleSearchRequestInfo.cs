using System.Collections.Generic;
using System.Linq;
using System.Runtime.Serialization;

namespace SolraDex.AlyCE.Common
{
    /// <summary>
    /// A search on an entity set ("&lt;EntityName&gt;Set"): the conditions (Expression), the
    /// ordering by property name and, when EnablePaging is set, the page to return.
    /// </summary>
    [DataContract]
    public class SimpleSearchRequestInfo
    {
        public SimpleSearchRequestInfo(string entitySetName, params string[] orderingProperties)
            : this(entitySetName, false, orderingProperties)
        {
        }

        /// <summary>
        /// The ordering properties are sorted ascending, in the given order.
        /// </summary>
        public SimpleSearchRequestInfo(string entitySetName, bool enablePaging, params string[] orderingProperties)
        {
            EntitySetName = entitySetName;
            EnablePaging = enablePaging;
            Expression = new SearchGroup();
            OrderingProperties = new Dictionary<string, SearchResultOrderMode>();
            Paging = new PagingInfo();
            foreach (var property in orderingProperties ?? new string[0])
            {
                OrderingProperties.Add(property, SearchResultOrderMode.ASC);
            }
        }

        [DataMember]
        public string EntitySetName { get; set; }

        [DataMember]
        public SearchGroup Expression { get; set; }

        [DataMember]
        public IDictionary<string, SearchResultOrderMode> OrderingProperties { get; set; }

        [DataMember]
        public bool EnablePaging { get; set; }

        [DataMember]
        public PagingInfo Paging { get; set; }

        public void AddSearch(SearchNode node)
        {
            Expression.AddSearch(node);
        }

        /// <summary>
        /// An equality condition, joined with And to the ones before it.
        /// </summary>
        public void AddSearch(string propertyName, object value)
        {
            Expression.AddSearch(propertyName, SearchComparer.Equal, value);
        }

        public void AddSearch(string propertyName, SearchComparer comparer, object value)
        {
            Expression.AddSearch(propertyName, comparer, value);
        }

        public void AddSearch(SearchLogicalOperators logicalOperator, string propertyName, SearchComparer comparer, object value)
        {
            Expression.AddSearch(logicalOperator, propertyName, comparer, value);
        }

        public override string ToString()
        {
            return string.Format("{0}: {1} ORDER BY {2}{3}", EntitySetName, Expression,
                string.Join(", ", OrderingProperties.Select(o => o.Key + " " + o.Value)),
                EnablePaging ? " " + Paging : string.Empty);
        }
    }
}
