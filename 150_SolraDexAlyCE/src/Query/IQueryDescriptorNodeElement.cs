namespace SolraDex.AlyCE.Query
{
    /// <summary>
    /// An element of a descriptor list that refers to a node of the descriptor's tree.
    /// </summary>
    public interface IQueryDescriptorNodeElement
    {
        QueryDescriptorNode Node { get; }
    }
}
