/*
 * Code-behind for a DevExpress tree list that keeps the tree and a ComponentGroupTreeViewModel in
 * step. When the items source changes, it subscribes to the model's expand, collapse and select
 * events. Those events pass a model content object as sender, and the handlers look up its tree
 * node. Before a layout refresh, it asks the model whether the focused node may be left and
 * cancels the refresh on refusal. When focus moves, it awaits the model's approval. It then either
 * restores the old node or selects the new one and loads its content.
 */
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Grid;
using System.Windows;
using System.Windows.Controls;
using System;
using System.Windows.Input;
using SolraDex.AlyCE.DescriptorsConfigurator.Model;
using SolraDex.AlyCE.DescriptorsConfigurator.Dialogs;
using DevExpress.Xpf.LayoutControl;
using DevExpress.Xpf.Docking;
using SolraDex.AlyCE.DescriptorsConfigurator.ViewModels;
using SolraDex.AlyCE.DescriptorsConfigurator.ViewModels.EntityPropertyNamespace;
using System.Threading;
using System.Threading.Tasks;
using System.Windows.Threading;
using System.Security.Permissions;


namespace SolraDex.AlyCE.DescriptorsConfigurator.Views
{
	/// <summary>
	/// Interaction logic for ComponentGroupTreeView.xaml
	/// </summary>
	public partial class ComponentGroupTreeView : UserControl
	{
		public ComponentGroupTreeView()
		{
			InitializeComponent();


		}

        private void model_CollapseNode(object sender, EventArgs e)
        {
            // The sender is the content object bound to a row, so the matching tree node is found
            // by content.
            var node = treeListView.GetNodeByContent(sender);
            node.IsExpanded = false;
            // Collapses the node itself and every node below it.
            node.CollapseAll();
        }

        private void model_ExpandNode(object sender, EventArgs e)
        {
            var node = treeListView.GetNodeByContent(sender);
            node.IsExpanded = true;
            node.ExpandAll();
        }

        private void Grid_MouseLeftButtonUp_1(object sender, MouseEventArgs e)
        {
        }

        private void treeListView_BeforeLayoutRefresh_1(object sender, CancelRoutedEventArgs e)
        {
            // The check runs only when a model is bound and a node has focus.
            if (this.DataContext != null && treeListView.FocusedNode != null)
            {
                var model = this.DataContext as ComponentGroupTreeViewModel;
                var treeview = e.OriginalSource as TreeListView;
                var canLeave = model.CanLeaveNode(treeListView.FocusedNode.Content);
                // If the model's answer is not ready, a nested dispatcher frame keeps the UI
                // thread pumping messages. A thread-pool continuation ends the frame when the task
                // completes, so Result below does not block.
                if (!canLeave.IsCompleted)
                {
                    var frame = new DispatcherFrame();
                    canLeave.ContinueWith(t => frame.Continue = false, TaskScheduler.Default);
                    Dispatcher.PushFrame(frame);
                }
                bool canGo = canLeave.Result;
                if (!canGo)
                {
                    // Cancelling the refresh keeps the tree on the focused node the model refused
                    // to leave.
                    e.Cancel = true;
                }

            }
        }

        private void tree_ItemsSourceChanged_1(object sender, DevExpress.Xpf.Grid.ItemsSourceChangedEventArgs e)
        {
            var model = this.DataContext as ComponentGroupTreeViewModel;
            if (model != null)
            {
                model.ExpandNode += new EventHandler(model_ExpandNode);
                model.CollapseNode += new EventHandler(model_CollapseNode);
                model.SelectNode += new ComponentGroupTreeViewModel.SelectNodeEventHandler(model_SelectNode);
            }
        }

        /// <summary>
        /// The handler selects and focuses the node for the sender content, then expands or
        /// collapses it according to e.ExpandeNode.
        /// </summary>
        private void model_SelectNode(object sender, ViewModels.SelectNodeEventArgs e)
        {
                treeListView.SelectNode(treeListView.GetNodeByContent(sender));
                treeListView.FocusedNode = treeListView.GetNodeByContent(sender);
                treeListView.FocusedNode.IsExpanded = e.ExpandeNode;
            

        }

        private async void treeListView_FocusedRowChanged_1(object sender, DevExpress.Xpf.Grid.FocusedRowChangedEventArgs e)
        {
            if (this.DataContext != null)
            {
                
                var model = this.DataContext as ComponentGroupTreeViewModel;               
                object oldNode = e.OldRow;
                object newNode = e.NewRow;
                // The await yields to the dispatcher while the model decides, so the focus change
                // itself has already happened by the time the answer arrives.
                bool canGo =await model.CanChangeNodeSelection(oldNode, newNode);
                if (!canGo)
                {
                    // On refusal, selection and focus go back to the previously focused row. The
                    // UI thread then sleeps 50 ms before keyboard focus returns to the tree.
                    var prevNode = treeListView.GetNodeByContent(oldNode);
                    treeListView.SelectNode(prevNode);
                    treeListView.FocusedNode = prevNode;
                    Thread.Sleep(50);
                    tree.Focus();
                }
                else
                {
                    var nextNode=treeListView.GetNodeByContent(e.NewRow);
                    // This records whether the node had children before its content is loaded.
                    bool loaded=nextNode!=null && nextNode.HasChildren;
                    treeListView.SelectNode(nextNode);
                    treeListView.FocusedNode = nextNode;

                    await model.LoadContentViewModel(e.NewRow);
                    // The node is expanded when HasChildren differs after the load. For example, a
                    // node with no children before loading that has children afterwards ends up
                    // expanded.
                    if(loaded!=(nextNode!=null && nextNode.HasChildren))
                        nextNode.IsExpanded = true;

                }

            }
            
        }
	}
}
