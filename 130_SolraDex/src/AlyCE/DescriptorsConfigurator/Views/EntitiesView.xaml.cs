/*
 * Code-behind for a DevExpress tree list of EntitiesTreeNode items. When a new items source
 * arrives, it walks every node recursively and expands or collapses each one by its NodeType. It
 * then focuses the first top-level node. Descriptor, entity and relation-root nodes open, while
 * property nodes, relation leaves and empty nodes stay closed. CheckNode searches a subtree
 * depth-first for a given content node and expands the parent that directly holds it.
 */
using DevExpress.Xpf.Core;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Collections.ObjectModel;
using SolraDex.AlyCE.DescriptorsConfigurator.Model;
using SolraDex.AlyCE.DescriptorsConfigurator.Dialogs;
using DevExpress.Xpf.LayoutControl;
using DevExpress.Xpf.Docking;
using SolraDex.AlyCE.DescriptorsConfigurator.ViewModels;
using SolraDex.AlyCE.DescriptorsConfigurator.ViewModels.EntityPropertyNamespace;
using System.Xml.Serialization;
using SolraDex.AlyCE.MetaData.Descriptors;


namespace SolraDex.AlyCE.DescriptorsConfigurator.Views
{
	/// <summary>
	/// Interaction logic for EntitiesView.xaml
	/// </summary>
	public partial class EntitiesView : UserControl
	{
		public EntitiesView()
		{
			this.InitializeComponent();
           
		}
        private void treeListView_FocusedRowChanged(object sender, DevExpress.Xpf.Grid.FocusedRowChangedEventArgs e)
        {
            EntitiesTreeNode node= e.NewRow as EntitiesTreeNode;
            if (node != null && node.ID != 0)
            {
            }
        }

        /// <summary>
        /// The search compares contents by reference. A match expands only the node whose Nodes
        /// list holds it; outer ancestors return true without being expanded.
        /// </summary>
        private bool CheckNode(DevExpress.Xpf.Grid.TreeListNode nodeParent, EntitiesTreeNode selnode)
        {
            bool result=false;
            foreach (DevExpress.Xpf.Grid.TreeListNode n in nodeParent.Nodes)
            {
                var cursnode=n.Content as EntitiesTreeNode;
                if (cursnode == selnode)
                {
                    nodeParent.IsExpanded = true;
                    return true;
                }
                else
                {
                    result = CheckNode(n, selnode);
                    if (result)
                        return true;

                }
            }
            return false;
        }
        private void tree_ItemsSourceChanged(object sender, DevExpress.Xpf.Grid.ItemsSourceChangedEventArgs e)
        {
            ObservableCollection<EntitiesTreeNode> source= e.NewItemsSource as ObservableCollection<EntitiesTreeNode>;
            ObservableCollection<EntitiesTreeNode> prevsource = e.OldItemsSource as ObservableCollection<EntitiesTreeNode>;
            string compgroupNew=null;
            // The BizName is read from the first root's Entity, so a non-empty source is expected
            // to start with a node whose Entity is an IBizDescriptor.
            if(source!=null && source.Count>0)
                compgroupNew=(source[0].Entity as IBizDescriptor).BizName;
            string compgroupOld=null;
            if(prevsource!=null && prevsource.Count>0)
                 compgroupOld = (prevsource[0].Entity as IBizDescriptor).BizName;

            
                // An empty tree is left alone, so nothing is focused.
                if (treeListView.Nodes.Count > 0)
                {
                    for (int i=0; i < treeListView.Nodes.Count;i++)
                    {
                        var n = treeListView.Nodes[i];
                        IsNodeToExpand(n);
                    }
                    
                        // Focus goes to the first root only after the whole expansion pass has
                        // run.
                        treeListView.FocusedNode =treeListView.Nodes[0];       

                }



        }

        /// <summary>
        /// Node types not listed in the switch keep their current expansion state.
        /// </summary>
        private void IsNodeToExpand(DevExpress.Xpf.Grid.TreeListNode treeNode)
        {
             var content= treeNode.Content as EntitiesTreeNode;
             switch (content.NodeType)
             {
                 case EntityTreeNodeType.BizDescriptor:
                 case EntityTreeNodeType.EntityRoot:
                 case EntityTreeNodeType.Entity:
                 case EntityTreeNodeType.EntityInternalRelationRoot:
                 case EntityTreeNodeType.EntityExternalRelationRoot:                                    
                     treeNode.IsExpanded = true;
                     break;                     
                 case EntityTreeNodeType.EntityProperty:
                 case EntityTreeNodeType.EntityInternalRelation:
                 case EntityTreeNodeType.EntityExternalRelation:
                 case EntityTreeNodeType.EntityPropertyRoot:
                 case EntityTreeNodeType.EmptyNode:               
                     treeNode.IsExpanded = false;
                     break;
                      
             }
            // The recursion visits children even of nodes it just collapsed, so their state is
            // already set when a user opens them.
            if (treeNode.HasChildren)
            {
                foreach (var node in treeNode.Nodes)
                {
                    IsNodeToExpand(node);
                }
            }

        }

        private void Grid_MouseLeftButtonUp_1(object sender, MouseEventArgs e)
        {
        }
	}
}
