using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using System.Runtime.Serialization;

namespace SolraDex.AlyCE.Common
{
    /// <summary>
    /// A parenthesised list of search nodes. Each child carries the logical operator that joins it
    /// to the one before it, so the first child has None.
    /// </summary>
    [DataContract]
    public class SearchGroup : SearchNode, IEnumerable<SearchNode>
    {
        public SearchGroup()
        {
            ExpressionList = new List<SearchNode>();
        }

        [DataMember]
        public List<SearchNode> ExpressionList { get; set; }

        public int Count
        {
            get { return ExpressionList.Count; }
        }

        /// <summary>
        /// A node after the first that names no operator is joined with And; the first node joins
        /// nothing, so an And or Or on it is dropped.
        /// </summary>
        public void Add(SearchNode node)
        {
            if (node == null) throw new ArgumentNullException("node");
            if (ExpressionList.Count == 0)
            {
                if (node.Operator == SearchLogicalOperators.And || node.Operator == SearchLogicalOperators.Or)
                    node.Operator = SearchLogicalOperators.None;
            }
            else if (node.Operator == SearchLogicalOperators.None)
            {
                node.Operator = SearchLogicalOperators.And;
            }
            ExpressionList.Add(node);
        }

        /// <summary>
        /// Removes every node of the group.
        /// </summary>
        public void Clear()
        {
            ExpressionList.Clear();
        }

        /// <summary>
        /// A copy of the group and of every node under it, so changing the copy leaves the
        /// original as it is.
        /// </summary>
        public object Clone()
        {
            var copy = new SearchGroup { Operator = Operator };
            foreach (var node in ExpressionList)
            {
                var group = node as SearchGroup;
                var element = node as SearchElement;
                if (group != null)
                    copy.ExpressionList.Add((SearchGroup)group.Clone());
                else if (element != null)
                    copy.ExpressionList.Add(new SearchElement
                    {
                        Operator = element.Operator,
                        PropertyName = element.PropertyName,
                        Comparer = element.Comparer,
                        Value = element.Value,
                        FieldName = element.FieldName,
                        UniqueId = element.UniqueId,
                        Flip = element.Flip
                    });
                else
                    copy.ExpressionList.Add(node);
            }
            return copy;
        }

        public bool Remove(SearchNode node)
        {
            return ExpressionList.Remove(node);
        }

        public void AddSearch(SearchNode node)
        {
            Add(node);
        }

        /// <summary>
        /// Adds a condition joined with And (None for the first one).
        /// </summary>
        public void AddSearch(string propertyName, SearchComparer comparer, object value)
        {
            var logicalOperator = ExpressionList.Count == 0 ? SearchLogicalOperators.None : SearchLogicalOperators.And;
            AddSearch(logicalOperator, propertyName, comparer, value);
        }

        /// <summary>
        /// NotNull is added as NotEqual to null, which the data layer writes as IS NOT NULL.
        /// </summary>
        public void AddSearch(SearchLogicalOperators logicalOperator, string propertyName, SearchComparer comparer, object value)
        {
            bool notNull = comparer == SearchComparer.NotNull;
            Add(new SearchElement
            {
                Operator = logicalOperator,
                PropertyName = propertyName,
                Comparer = notNull ? SearchComparer.NotEqual : comparer,
                Value = notNull ? null : value
            });
        }

        /// <summary>
        /// An empty group, or one with an incomplete child, is incomplete.
        /// </summary>
        public override bool IsNotCompleted()
        {
            return ExpressionList.Count == 0 || ExpressionList.Any(node => node == null || node.IsNotCompleted());
        }

        public override string GetDescription(IGetDescription provider)
        {
            var parts = new List<string>();
            foreach (var node in ExpressionList)
            {
                var text = node.GetDescription(provider);
                if (node is SearchGroup) text = "(" + text + ")";
                if (parts.Count > 0 && node.Operator != SearchLogicalOperators.None) text = node.Operator + " " + text;
                else if (parts.Count == 0 && node.Operator == SearchLogicalOperators.Not) text = node.Operator + " " + text;
                parts.Add(text);
            }
            return string.Join(" ", parts);
        }

        public IEnumerator<SearchNode> GetEnumerator()
        {
            return ExpressionList.GetEnumerator();
        }

        IEnumerator IEnumerable.GetEnumerator()
        {
            return GetEnumerator();
        }

        public override string ToString()
        {
            return string.Format("{0} ( {1} )", Operator, string.Join(" ", ExpressionList));
        }
    }
}
