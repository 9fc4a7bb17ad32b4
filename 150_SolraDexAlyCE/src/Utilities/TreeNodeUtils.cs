/*
 * Detaches a node from its parent through ChildsList.Remove, which also clears its Parent.
 */
namespace SolraDex.AlyCE.Utilities
{
    public static class TreeNodeUtils<TNode>
        where TNode: TreeNodeEnumerable<TNode>
    {
        public static void SetIsRoot(TreeNodeEnumerable<TNode> node)
        {
            if (node.Parent != null)
                node.Parent.Childs.Remove((TNode)node);
        }
    }
}
