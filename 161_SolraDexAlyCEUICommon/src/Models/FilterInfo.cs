using System.Collections;
using System.Collections.Generic;
using SolraDex.AlyCE.Common;

namespace SolraDex.AlyCE.UI.Common.Models
{
    /// <summary>
    /// The extra filters a control adds to the searches and lookups it starts: property/value
    /// pairs (equality unless a comparer is given) and whole search nodes, joined with AND.
    /// </summary>
    public class FilterInfo : IEnumerable<SearchNode>
    {
        private readonly SearchGroup _filters = new SearchGroup();

        public SearchGroup Filters
        {
            get { return _filters; }
        }

        public void Add(string propertyName, object value)
        {
            Add(propertyName, SearchComparer.Equal, value);
        }

        public void Add(string propertyName, SearchComparer comparer, object value)
        {
            _filters.AddSearch(propertyName, comparer, value);
        }

        public void Add(SearchNode node)
        {
            _filters.AddSearch(node);
        }

        public IEnumerator<SearchNode> GetEnumerator()
        {
            return _filters.GetEnumerator();
        }

        IEnumerator IEnumerable.GetEnumerator()
        {
            return GetEnumerator();
        }

        public override string ToString()
        {
            return _filters.ToString();
        }
    }
}
