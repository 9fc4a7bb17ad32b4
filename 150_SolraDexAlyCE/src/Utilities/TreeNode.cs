/*
 * Generic base for tree nodes. Each node creates its own ChildsList with itself as owner, and
 * Parent changes only through the explicit internal interface that ChildsList calls, so adding and
 * removing children is what links and unlinks nodes. IsRoot simply means the node has no parent.
 * Enumerating a node walks its subtree in pre-order through TreeNodeEnumerator.
 */
using System;
using System.Collections;
using System.Runtime.Serialization;

namespace SolraDex.AlyCE.Utilities
{
    [DataContract]
    public abstract class TreeNode<TNode> : TreeNodeEnumerable<TNode>, IEnumerable, ICloneable, TreeNodeEnumerableInternal<TNode>
        where TNode: TreeNode<TNode>, new()
    {
        #region Membri di TreeElementNode<TElementNode>

        protected TNode parent;

        public TNode Parent
        {
            get { return parent; }
            protected set { parent = value; }
        }

        protected ChildsList<TNode> childs;

        public ChildsList<TNode> Childs
        {
            get { return childs; }
            protected set { childs = value; }
        }

        #endregion Membri di TreeElementNode<TElementNode>

        #region TreeElementNode
        public TreeNode()
        {
            childs = new ChildsList<TNode>((TNode)this);
        }

        public bool IsRoot
        {
            get { return Parent == null; }
        }

        #endregion TreeElementNode

        #region IEnumerable implementazione
        public IEnumerator GetEnumerator()
        {
            return new TreeNodeEnumerator<TNode>((TNode)this);
        }
        #endregion IEnumerable implementazione

        #region Cloneable implementazione

        /// <summary>
        /// The instance from NewInstance is detached if it came with a parent. Each child is cloned
        /// recursively and added through ChildsList.Add, so the cloned children point at the clone.
        /// Copying any other state is left to NewInstance or to overrides.
        /// </summary>
        public virtual object Clone()
        {
            TNode result = NewInstance();
            TreeNodeUtils<TNode>.SetIsRoot(result);
            if (this.Childs != null)
            {
                foreach (TNode node in this.Childs)
                    result.Childs.Add((TNode)node.Clone());
            }
            return result;
        }
        #endregion Cloneable implementazione

        #region Membri astratti
        protected abstract TNode NewInstance();

        #endregion Membri astratti

        #region TreeElementNodeInternal
        void TreeNodeEnumerableInternal<TNode>.SetAsParent(TNode child)
        {
            child.Parent = (TNode)this;
        }

        void TreeNodeEnumerableInternal<TNode>.SetNoParent(TNode child)
        {
            child.Parent = default(TNode);
        }
        #endregion TreeElementNodeInternal
    }

}
