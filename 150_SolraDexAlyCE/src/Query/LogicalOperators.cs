using System;

namespace SolraDex.AlyCE.Query
{
    /// <summary>
    /// Logical operators between nodes
    /// </summary>
    [Serializable]
    public enum LogicalOperators
    {
        /// <summary>
        /// And
        /// </summary>
        And = 0,
        /// <summary>
        /// Or
        /// </summary>
        Or = 1,
        /// <summary>
        /// And Not
        /// </summary>
        AndNot = 2,
        /// <summary>
        /// Or Not
        /// </summary>
        OrNot = 3,
        /// <summary>
        /// Not (from the search filters)
        /// </summary>
        Not = 4,
        NotAnd = AndNot,
        NotOr = OrNot
    }
}
