/*
 * Models a checkable, lazily expanded tree of descriptor nodes and converts it to and from a
 * compact text form. In that form a name is followed by bracket groups: square brackets hold
 * internal relations, braces hold external ones, and entries inside a group are comma-separated
 * and may nest. DLTreeNode holds the check and expansion state, and DLElement.Serialize turns the
 * checked nodes into text. DLElement.DeserializeDL parses text back into elements that keep
 * internal and external relations in two separate lists.
 */
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.ComponentModel;
using SolraDex.AlyCE.MetaData.Descriptors;

namespace SolraDex.AlyCE.DescriptorsConfigurator.ViewModels
{
    public class DLTreeNode : EntitiesDetailsTreeNode, INotifyPropertyChanged
    {
        /// <summary>
        /// Passes 0 as the parent id when there is no parent. Parent is assigned before IsChecked
        /// so that creating a checked node also checks its ancestors.
        /// </summary>
        public DLTreeNode(int id, DLTreeNode parent, string name, object property, DLTreeNodeType treeNodeType, bool isChecked, IRelationDescriptor relDescr)
            : base(id, parent == null ? 0 : parent.ID, name, property)
        {
            Parent = parent;
            IsChecked = isChecked;
            TreeNodeType = treeNodeType;
            _relDescr = relDescr;
            // _isTreeNodesLoaded still holds its false initializer at this point, so every node
            // starts collapsed.
            _isExpanded = _isTreeNodesLoaded;
        }
        private DLTreeNodeType _DLTreeNodeType;
        bool _isExpanded;
        bool _isChecked = false;
        ObservableCollection<DLTreeNode> _children = new ObservableCollection<DLTreeNode>();
        bool _isTreeNodesLoaded = false;
        IRelationDescriptor _relDescr = null;
        DLTreeNode _parent = null;

        public bool IsExpanded
        {
            get { return _isExpanded; }
            set
            {
                if (_isExpanded != value)
                    _isExpanded = value;
                OnPropertyChanged("IsExpanded");
            }
        }

        /// <summary>
        /// Checking propagates upward, with each parent's setter checking its own parent in turn.
        /// Unchecking propagates down through every descendant. So checking a leaf checks its whole
        /// ancestor chain but not its siblings, and unchecking a node clears its subtree.
        /// </summary>
        public bool IsChecked
        {
            get { return _isChecked; }
            set
            {
                _isChecked = value;
                if (value)
                {
                    if (Parent != null) Parent.IsChecked = value;
                }
                else
                {
                    foreach (DLTreeNode child in _children)
                        child.IsChecked = value;
                }

                OnPropertyChanged("IsChecked");
            }
        }

        public DLTreeNodeType TreeNodeType
        {
            get { return _DLTreeNodeType; }
            set { _DLTreeNodeType = value; }
        }

        public ObservableCollection<DLTreeNode> Children
        {
            get { return _children; }
            set { _children = value; }
        }

        public bool IsTreeNodesLoaded
        {
            get { return _isTreeNodesLoaded; }
            set
            {
                // Expands the node only on the false-to-true transition; setting false leaves
                // IsExpanded unchanged.
                if (_isTreeNodesLoaded == false && value == true)
                {   // cascade expand method when all childs are loaded
                    IsExpanded = true;
                }
                _isTreeNodesLoaded = value;
                OnPropertyChanged("IsTreeNodesLoaded");
            }
        }

        public IRelationDescriptor RelationDescriptor
        {
            get { return _relDescr; }
            set { _relDescr = value; }
        }

        public DLTreeNode Parent
        {
            get { return _parent; }
            set { _parent = value; ; }
        }
        #region INotifyPropertyChanged Members

        public event PropertyChangedEventHandler PropertyChanged;
        protected void OnPropertyChanged(string propertyName)
        {
            if (PropertyChanged != null)
                PropertyChanged.Invoke(this, new PropertyChangedEventArgs(propertyName));
        }
        #endregion
    }

    /// <summary>
    /// Parsed form of one text entry: its name, plus the elements from its square-bracket group in
    /// dlIntRelCll and from its brace group in dlExtRelCll, each parsed recursively.
    /// </summary>
    internal class DLElement
    {
        private DLTreeNodeType _dlType;
        public string name = "";
        public List<DLElement> dlIntRelCll = new List<DLElement>();
        public List<DLElement> dlExtRelCll = new List<DLElement>();

        public DLElement(DLTreeNodeType elType)
        {
            DLType = elType;
        }
      

        public DLTreeNodeType DLType
        {
            get { return _dlType; }
            private set { _dlType = value; }
        }
        
        /// <summary>
        /// Null or empty input leaves the element unchanged. For 'Order[Lines,Customer]{Notes}' the
        /// name is 'Order', and the rest splits into '[Lines,Customer]' and '{Notes}'. The result
        /// is internal relations Lines and Customer and external relation Notes.
        /// </summary>
        public void DeserializeDL(String dl)
        {
            if (!String.IsNullOrEmpty(dl))
            {
                name = RetrieveName(dl);

                if (name.Length < dl.Length)
                {
                    foreach (String dlNode in SplitRelation(dl.Substring(name.Length)))
                        DeserializeDLNode(dlNode);
                }
            }

        }

        #region Private Methods

        /// <summary>
        /// Takes the text up to the first '[' or '{', whichever comes first, or the whole string if
        /// there is neither. The search starts at index 1, so a bracket at position 0 stays part of
        /// the name; this keeps '[*]' whole.
        /// </summary>
        private String RetrieveName(String dl)
        {
            if (String.IsNullOrEmpty(dl))
                return dl;
            else
            {
                var startDescIdx = dl.IndexOf("[", 1);
                var startTreatIdx = dl.IndexOf("{", 1);
                var indexEnd = -1;
                if (startDescIdx >= 0)
                {
                    if (startTreatIdx >= 0)
                    {
                        if (startDescIdx < startTreatIdx)
                            indexEnd = startDescIdx;
                        else
                            indexEnd = startTreatIdx;
                    }
                    else
                        indexEnd = startDescIdx;

                }
                else
                {
                    if (startTreatIdx >= 0)
                        indexEnd = startTreatIdx;
                    else
                        indexEnd = dl.Length;
                }


                return dl.Substring(0, indexEnd);
            }
        }

        /// <summary>
        /// Always returns two parts. The first is the leading square-bracket group, or empty when
        /// the text doesn't start with '['. The second is everything after that group, so text
        /// starting with '{' comes back whole in the second part.
        /// </summary>
        private List<String> SplitRelation(string dl)
        {
            if (String.IsNullOrEmpty(dl))
                return new List<String> { "", "" };
            else
            {
                String relation = "";
                if (dl.StartsWith("["))
                    relation = FindRel(dl, '[', ']');
                return new List<String> { relation, dl.Substring(relation.Length) };
            }
        }
        /// <summary>
        /// Copies characters until the open/close count returns to zero, so nested brackets of the
        /// same kind stay inside the group; for '[a[b]]{c}' it returns '[a[b]]'. Returns empty
        /// unless the text begins with openChar.
        /// </summary>
        private String FindRel(String dl, Char openChar, Char closeChar)
        {
            String toret = "";
            if (String.IsNullOrEmpty(dl))
                return toret;
            int counter = 0;
            if (dl.IndexOf(openChar) == 0)
            {
                foreach (var currentChar in dl)
                {
                    toret = toret + currentChar.ToString();
                    if (currentChar.Equals(openChar))
                        counter++;
                    if (currentChar.Equals(closeChar))
                        counter--;
                    if (counter == 0)
                        break;
                }
            }
            else
                toret = "";
            return toret;
        }

        /// <summary>
        /// Expects a group with a delimiter at each end. The opening character decides whether each
        /// comma-separated entry becomes an internal or an external relation. Empty input is
        /// skipped, such as the empty first part SplitRelation returns when there is no square
        /// group.
        /// </summary>
        private void DeserializeDLNode(String dl)
        {
            if (!String.IsNullOrEmpty(dl))
            {
                var dlRoman = SplitRelations(dl.Substring(1, dl.Length - 2));
                foreach (var dlr in dlRoman)
                {
                    DLElement dlRel = null;

                    if (dl.StartsWith("{"))
                    {
                        dlRel = new DLElement(DLTreeNodeType.ExternalRelation);
                        dlExtRelCll.Add(dlRel);
                    }
                    else
                        if (dl.StartsWith("["))
                        {
                            dlRel = new DLElement(DLTreeNodeType.InternalRelation);
                            dlIntRelCll.Add(dlRel);
                        }

                    dlRel.DeserializeDL(dlr);

                }
            }
        }

        /// <summary>
        /// Peels off top-level entries one at a time and skips the comma after each; for example,
        /// 'a,b[c,d]' gives 'a' and then 'b[c,d]'.
        /// </summary>
        List<string> SplitRelations(string dl)
        {
            var toret = new List<string>();
            var currentRel = "";
            while (!String.IsNullOrEmpty(currentRel = FindFullRel(dl)))
            {
                toret.Add(currentRel);
                // If the entry used up the rest of the text, the string is emptied rather than cut
                // past its end, which ends the loop.
                if (dl.Length > currentRel.Length)
                    dl = dl.Substring(currentRel.Length + 1);
                else
                    dl = "";

            }
            return toret;
        }

        /// <summary>
        /// Returns the text up to the first comma outside any square brackets or braces, or the
        /// whole text when it contains no comma. Depth counts both bracket kinds together.
        /// </summary>
        String FindFullRel(string dl)
        {
            if (String.IsNullOrEmpty(dl) || dl.IndexOf(",") == -1)
                return dl;
            int depth = 0;
            int length = 0;

            foreach (var curCar in dl)
            {
                if (curCar.Equals(',') && depth == 0)
                    break;
                if (curCar.Equals('[') || curCar.Equals('{'))
                    depth++;
                else if (curCar.Equals(']') || curCar.Equals('}'))
                    depth--;
                length++;
            }
            return dl.Substring(0, length);
        }
        #endregion


        /// <summary>
        /// An unchecked node yields an empty string, and a childless checked node yields its Name.
        /// Otherwise the children are serialized recursively. Root and relation nodes concatenate
        /// the results, while internal and external nodes join the non-empty ones with commas and
        /// wrap them. Example: a checked relation 'Order' over an internal node with checked leaf
        /// 'Lines' and unchecked 'Customer', and over an external node with no checked child, gives
        /// 'Order[Lines]{*}'.
        /// </summary>
        public static string Serialize(DLTreeNode treeNode)
        {

            String s = "";
            if (treeNode.IsChecked)
            {
                if (treeNode.Children.Count == 0)
                {
                    if (treeNode.IsChecked)
                    {
                        s = s + treeNode.Name;
                    }
                }
                else
                {
                    foreach (var tr in treeNode.Children)
                    {
                        var s1 = Serialize(tr);
                        switch (treeNode.TreeNodeType)
                        {
                            case DLTreeNodeType.Root:
                                s = s + s1;
                                break;
                            case DLTreeNodeType.InternalNode:
                                if (!String.IsNullOrEmpty(s1))
                                    s = s + String.Format("{0}{1}", (String.IsNullOrEmpty(s) ? "" : ","), s1);
                                break;
                            case DLTreeNodeType.ExternalNode:
                                if (!String.IsNullOrEmpty(s1))
                                    s = s + String.Format("{0}{1}", (String.IsNullOrEmpty(s) ? "" : ","), s1);
                                break;
                            case DLTreeNodeType.InternalRelation:
                                s = s + s1;
                                break;
                            case DLTreeNodeType.ExternalRelation:
                                s = s + s1;
                                break;
                        }


                    }
                    // A checked internal or external node with no checked child writes the
                    // wildcard '[*]' or '{*}' instead of an empty group, because checking a node
                    // does not check its children.
                    if (treeNode.IsChecked && (treeNode.TreeNodeType == DLTreeNodeType.InternalNode || treeNode.TreeNodeType == DLTreeNodeType.ExternalNode)
                        && String.IsNullOrEmpty(s))
                    {
                        switch (treeNode.TreeNodeType)
                        {
                            case DLTreeNodeType.InternalNode:
                                s = s + "[*]";
                                break;
                            case DLTreeNodeType.ExternalNode:
                                s = s + "{*}";
                                break;
                        }
                    }
                    else if (!String.IsNullOrEmpty(s) || treeNode.IsChecked)
                    {
                        // A relation whose children all produced nothing still yields its own
                        // Name.
                        switch (treeNode.TreeNodeType)
                        {
                            case DLTreeNodeType.Root:
                                break;
                            case DLTreeNodeType.InternalNode:
                                s = "[" + s + "]";
                                break;
                            case DLTreeNodeType.ExternalNode:
                                s = "{" + s + "}";
                                break;
                            case DLTreeNodeType.InternalRelation:
                                s = treeNode.Name + s;
                                break;
                            case DLTreeNodeType.ExternalRelation:
                                s = treeNode.Name + s;
                                break;
                        }

                    }
                }
            }
            return s;
        }
    }
}
