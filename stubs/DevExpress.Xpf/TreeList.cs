// Stand-in for the DevExpress WPF tree list (not served by any registry): a control that turns its
// items source into a tree of nodes (self-referencing key and parent fields, or a child list
// property), shows it in a plain WPF TreeView and keeps the focused node and its expansion. Only the
// members that 130 calls.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Data;
using System.Windows.Media;

namespace DevExpress.Xpf.Grid.TreeList
{
    /// <summary>The row data a node image selector gets: the node's item.</summary>
    public class TreeListRowData
    {
        public TreeListRowData(TreeListNode node)
        {
            Node = node;
        }

        public TreeListNode Node { get; private set; }

        public object Row
        {
            get { return Node == null ? null : Node.Content; }
        }
    }
}

namespace DevExpress.Xpf.Grid
{
    public class ItemsSourceChangedEventArgs : RoutedEventArgs
    {
        public ItemsSourceChangedEventArgs(object oldItemsSource, object newItemsSource)
        {
            OldItemsSource = oldItemsSource;
            NewItemsSource = newItemsSource;
        }

        public object OldItemsSource { get; private set; }
        public object NewItemsSource { get; private set; }
    }

    public delegate void ItemsSourceChangedEventHandler(object sender, ItemsSourceChangedEventArgs e);

    /// <summary>Chooses the image of a node.</summary>
    public abstract class TreeListNodeImageSelector
    {
        public abstract ImageSource Select(TreeList.TreeListRowData rowData);
    }

    /// <summary>A node of the tree: the item it shows, its children and whether it is expanded.</summary>
    public class TreeListNode : INotifyPropertyChanged
    {
        private bool _isExpanded;

        public TreeListNode(object content)
        {
            Content = content;
            Nodes = new ObservableCollection<TreeListNode>();
        }

        public event PropertyChangedEventHandler PropertyChanged;

        public object Content { get; private set; }

        public TreeListNode ParentNode { get; internal set; }

        public ObservableCollection<TreeListNode> Nodes { get; private set; }

        public bool HasChildren
        {
            get { return Nodes.Count > 0; }
        }

        public bool IsExpanded
        {
            get { return _isExpanded; }
            set
            {
                if (_isExpanded == value) return;
                _isExpanded = value;
                if (PropertyChanged != null) PropertyChanged(this, new PropertyChangedEventArgs("IsExpanded"));
            }
        }

        public void ExpandAll()
        {
            IsExpanded = true;
            foreach (var n in Nodes) n.ExpandAll();
        }

        public void CollapseAll()
        {
            IsExpanded = false;
            foreach (var n in Nodes) n.CollapseAll();
        }

        internal IEnumerable<TreeListNode> Descendants()
        {
            foreach (var n in Nodes)
            {
                yield return n;
                foreach (var d in n.Descendants()) yield return d;
            }
        }
    }

    /// <summary>The tree list: builds the nodes of its items source and shows them.</summary>
    public class TreeListControl : DataControlBase
    {
        private TreeListView _view;

        public TreeListControl()
        {
            View = new TreeListView();
            var tree = new FrameworkElementFactory(typeof(TreeView));
            tree.SetBinding(ItemsControl.ItemsSourceProperty, new Binding("View.Nodes") { RelativeSource = RelativeSource.TemplatedParent });
            tree.AddHandler(TreeView.SelectedItemChangedEvent, new RoutedPropertyChangedEventHandler<object>(Tree_SelectedItemChanged));
            var text = new FrameworkElementFactory(typeof(TextBlock));
            text.SetBinding(TextBlock.TextProperty, new Binding("Content"));
            var item = new HierarchicalDataTemplate(typeof(TreeListNode)) { ItemsSource = new Binding("Nodes"), VisualTree = text };
            tree.SetValue(ItemsControl.ItemTemplateProperty, item);
            var container = new Style(typeof(TreeViewItem));
            container.Setters.Add(new Setter(TreeViewItem.IsExpandedProperty, new Binding("IsExpanded") { Mode = BindingMode.TwoWay }));
            tree.SetValue(ItemsControl.ItemContainerStyleProperty, container);
            Template = new ControlTemplate(typeof(TreeListControl)) { VisualTree = tree };
        }

        public TreeListView View
        {
            get { return _view; }
            set
            {
                _view = value;
                if (_view != null)
                {
                    _view.DataControl = this;
                    _view.Rebuild(ItemsSource as IEnumerable);
                }
            }
        }

        public event ItemsSourceChangedEventHandler ItemsSourceChanged;

        public TreeListNode[] GetSelectedNodes()
        {
            return View == null || View.FocusedNode == null ? new TreeListNode[0] : new[] { View.FocusedNode };
        }

        protected override void OnPropertyChanged(DependencyPropertyChangedEventArgs e)
        {
            base.OnPropertyChanged(e);
            if (e.Property == ItemsSourceProperty)
            {
                if (View != null) View.Rebuild(e.NewValue as IEnumerable);
                if (ItemsSourceChanged != null) ItemsSourceChanged(this, new ItemsSourceChangedEventArgs(e.OldValue, e.NewValue));
            }
        }

        private void Tree_SelectedItemChanged(object sender, RoutedPropertyChangedEventArgs<object> e)
        {
            if (View != null) View.FocusedNode = e.NewValue as TreeListNode;
        }
    }

    /// <summary>
    /// The view of the tree list: how items make the tree (KeyFieldName and ParentFieldName, or
    /// ChildNodesPath), its root nodes and the focused node.
    /// </summary>
    public class TreeListView : DataViewBase
    {
        private readonly ObservableCollection<TreeListNode> _nodes = new ObservableCollection<TreeListNode>();
        private TreeListNode _focusedNode;

        public TreeListControl DataControl { get; internal set; }
        public string KeyFieldName { get; set; }
        public string ParentFieldName { get; set; }
        public string ChildNodesPath { get; set; }
        public bool AutoExpandAllNodes { get; set; }
        public bool ShowNodeImages { get; set; }
        public TreeListNodeImageSelector NodeImageSelector { get; set; }

        public ObservableCollection<TreeListNode> Nodes
        {
            get { return _nodes; }
        }

        public event FocusedRowChangedEventHandler FocusedRowChanged;

        public TreeListNode FocusedNode
        {
            get { return _focusedNode; }
            set
            {
                if (ReferenceEquals(_focusedNode, value)) return;
                var old = _focusedNode;
                _focusedNode = value;
                FocusedRow = value == null ? null : value.Content;
                if (DataControl != null) DataControl.SelectedItem = FocusedRow;
                if (FocusedRowChanged != null)
                    FocusedRowChanged(this, new FocusedRowChangedEventArgs { OldRow = old == null ? null : old.Content, NewRow = FocusedRow });
            }
        }

        public void SelectNode(TreeListNode node)
        {
            FocusedNode = node;
        }

        /// <summary>The node that shows the item (compared by reference), or null.</summary>
        public TreeListNode GetNodeByContent(object content)
        {
            return AllNodes().FirstOrDefault(n => ReferenceEquals(n.Content, content));
        }

        public void ExpandAllNodes()
        {
            foreach (var n in _nodes) n.ExpandAll();
        }

        public void CollapseAllNodes()
        {
            foreach (var n in _nodes) n.CollapseAll();
        }

        public void ScrollIntoView(int rowHandle)
        {
        }

        private IEnumerable<TreeListNode> AllNodes()
        {
            foreach (var n in _nodes)
            {
                yield return n;
                foreach (var d in n.Descendants()) yield return d;
            }
        }

        internal void Rebuild(IEnumerable items)
        {
            _nodes.Clear();
            if (items == null) return;
            var list = items.Cast<object>().ToList();
            if (!string.IsNullOrEmpty(ChildNodesPath))
            {
                foreach (var item in list) _nodes.Add(BuildChildren(item));
            }
            else if (!string.IsNullOrEmpty(KeyFieldName) && !string.IsNullOrEmpty(ParentFieldName))
            {
                var byKey = new Dictionary<object, TreeListNode>();
                var nodes = list.Select(i => new TreeListNode(i)).ToList();
                foreach (var n in nodes)
                {
                    var key = Read(n.Content, KeyFieldName);
                    if (key != null && !byKey.ContainsKey(key)) byKey.Add(key, n);
                }
                foreach (var n in nodes)
                {
                    var parentKey = Read(n.Content, ParentFieldName);
                    TreeListNode parent;
                    if (parentKey != null && byKey.TryGetValue(parentKey, out parent) && !ReferenceEquals(parent, n))
                    {
                        n.ParentNode = parent;
                        parent.Nodes.Add(n);
                    }
                    else
                        _nodes.Add(n);
                }
            }
            else
            {
                foreach (var item in list) _nodes.Add(new TreeListNode(item));
            }
            if (AutoExpandAllNodes) ExpandAllNodes();
        }

        private TreeListNode BuildChildren(object item)
        {
            var node = new TreeListNode(item);
            var children = Read(item, ChildNodesPath) as IEnumerable;
            if (children != null)
                foreach (var child in children)
                {
                    var c = BuildChildren(child);
                    c.ParentNode = node;
                    node.Nodes.Add(c);
                }
            return node;
        }

        private static object Read(object item, string field)
        {
            var prop = item == null ? null : item.GetType().GetProperty(field);
            return prop == null ? null : prop.GetValue(item, null);
        }
    }
}

namespace DevExpress.Xpf.Grid.LookUp
{
    /// <summary>Drop-down editor that picks an item of a list; AutoSearchText is the text typed to find one.</summary>
    public class LookUpEdit : ComboBox
    {
        public string AutoSearchText
        {
            get { return IsEditable ? Text ?? string.Empty : string.Empty; }
        }
    }
}

// Namespaces that 130's files import and use no type of; each gets an internal marker so it exists.
namespace DevExpress.Xpf.Docking { internal static class NamespaceMarker { } }
namespace DevExpress.Mvvm.UI { internal static class NamespaceMarker { } }
