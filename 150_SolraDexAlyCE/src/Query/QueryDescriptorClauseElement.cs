using System.Collections.Generic;
using System.Runtime.Serialization;
using SolraDex.AlyCE.Protocol;

namespace SolraDex.AlyCE.Query
{
    /// <summary>
    /// A comparison of a query's filter: a node (left), an operator and a right side, which is
    /// another node (CompareToField), a value or parameter (QueryDescriptorWhereElementValue), or
    /// nothing (Null/NotNull). It has no children.
    /// </summary>
    [DataContract]
    public class QueryDescriptorClauseElement : IQueryDescriptorClause
    {
        private static readonly IList<IQueryDescriptorClause> NoChildren = new List<IQueryDescriptorClause>().AsReadOnly();

        [DataMember]
        private QueryDescriptorNode leftNode;
        [DataMember]
        private CompareOperators compareOperator;
        [DataMember]
        private object rigthElement;

        public QueryDescriptorClauseElement(QueryDescriptorNode leftNode, CompareOperators compareOperator, object rigthElement)
        {
            this.leftNode = leftNode;
            this.compareOperator = compareOperator;
            this.rigthElement = rigthElement;
        }

        public QueryDescriptorNode LeftNode
        {
            get { return leftNode; }
        }

        public CompareOperators CompareOperator
        {
            get { return compareOperator; }
            set { compareOperator = value; }
        }

        public object RigthElement
        {
            get { return rigthElement; }
            set { rigthElement = value; }
        }

        /// <summary>
        /// The kind of the right side.
        /// </summary>
        public QueryDescriptorElementTypes ClauseType
        {
            get
            {
                if (rigthElement is QueryDescriptorNode)
                    return QueryDescriptorElementTypes.CompareToField;
                var value = rigthElement as QueryDescriptorWhereElementValue;
                if (value != null)
                    return value.IsParameter ? QueryDescriptorElementTypes.CompareToParameter : QueryDescriptorElementTypes.CompareToValue;
                return QueryDescriptorElementTypes.None;
            }
        }

        [DataMember]
        public FilterType FilterType { get; set; }

        /// <summary>
        /// Policy filters are never written to XML, as for groups.
        /// </summary>
        public bool Save
        {
            get { return FilterType != FilterType.Policy; }
        }

        public IList<IQueryDescriptorClause> Children
        {
            get { return NoChildren; }
        }

        public override string ToString()
        {
            return string.Format("{0} {1} {2}", leftNode != null ? leftNode.PropertyName : null, compareOperator, rigthElement);
        }
    }
}
