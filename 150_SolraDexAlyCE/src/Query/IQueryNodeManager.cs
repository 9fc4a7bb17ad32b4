namespace SolraDex.AlyCE.Query
{
    /// <summary>
    /// Resolves nodes by alias, the same key the select list uses to match elements.
    /// </summary>
    public interface IQueryNodeManager
    {
        /// <summary>
        /// Returns the node (column or variable) that is depicted by the alias
        /// </summary>
        /// <param name="alias"></param>
        /// <returns></returns>
        QueryDescriptorNode GetNode(string alias);
    }
}
