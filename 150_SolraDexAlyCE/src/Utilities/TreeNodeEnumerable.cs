/*
 * Declares a tree node whose type parameter must be the implementing node type itself, so Parent
 * and Childs return that concrete type.
 */
#region

using System.Collections;
using System.Collections.Generic;

#endregion

namespace SolraDex.AlyCE.Utilities
{
    public interface TreeNodeEnumerable<TNode> : IEnumerable where TNode : TreeNodeEnumerable<TNode>
    {
        #region


        TNode Parent { get; }


        ChildsList<TNode> Childs { get; }


        bool IsRoot { get; }

        #endregion
    }
}
