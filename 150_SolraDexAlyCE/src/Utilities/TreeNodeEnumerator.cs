/*
 * Walks a node and its descendants in pre-order without a stack. It visits the root first, then
 * moves to the first child whenever there is one, otherwise to the next sibling, climbing through
 * Parent until it reaches the starting node. For root R with children A (which has child A1) and
 * B, the order is R, A, A1, B.
 */
using System;
using System.Collections;

namespace SolraDex.AlyCE.Utilities
{
    public class TreeNodeEnumerator<TNode> : IEnumerator
        where TNode : TreeNodeEnumerable<TNode>
    {
        private TreeNodeEnumerable<TNode> root;
        private TreeNodeEnumerable<TNode> currentNode = null;

        public TreeNodeEnumerator(TNode root)
        {
            this.root = (TreeNodeEnumerable<TNode>)root;
            this.currentNode = null;
        }


        /// <summary>
        /// Returns null on reaching the starting node, so a subtree walk never leaves it. For
        /// example, B, the last child of R, climbs to R and ends the walk.
        /// </summary>
        private TNode GetNext(TNode node)
        {
            TNode parent = node.Parent;
            if (node.Equals((TNode)root))
                return default(TNode);
            int index = parent.Childs.IndexOf(node);
            if (index < parent.Childs.Count - 1)
                return parent.Childs[index + 1];
            else
                return GetNext(parent);
        }

        public bool MoveNext()
        {
            TNode node = (TNode)currentNode;
            // se il curNode è null allora sono all'inizio controllo il primo elemento
            if (node == null)
            {
                this.currentNode = root;
            }
            else if (node.Childs == null || node.Childs.Count == 0)
            {
                node = GetNext(node);
                this.currentNode = node;
            }
            else
            {
                // scendo ancora di un livello
                this.currentNode = node.Childs[0];
            }

            if (currentNode == null)
                return false;
            return true;
        }

        public void Reset()
        {
            this.currentNode = null;
        }

        public object Current
        {
            get { return currentNode; }
        }
    }
}
