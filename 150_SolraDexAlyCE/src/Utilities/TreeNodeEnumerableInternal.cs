/*
 * Declares internal methods, each taking a child node, for setting or clearing its parent link.
 */
namespace SolraDex.AlyCE.Utilities
{
    internal interface TreeNodeEnumerableInternal<TNode> where TNode : TreeNodeEnumerable<TNode>
    {
        void SetAsParent(TNode child);
        void SetNoParent(TNode child);
    }
}
