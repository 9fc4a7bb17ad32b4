/*
 * Code-behind for a BaseView that holds grids and a tree list. Each grid's GotFocus handler writes
 * the focused row back into itself. Changing the combo box selection collapses and then expands
 * every tree node. Tree_Update does the same refresh but keeps the first selected node focused.
 */
using System.Windows;
using System.Windows.Controls;
using DevExpress.Xpf.Grid;
using System.Windows.Input;
using DevExpress.Xpf.Grid.LookUp;
using DevExpress.Xpf.Editors;
using System.Windows.Controls.Primitives;
using DevExpress.Xpf.Docking;
using DevExpress.Xpf.Bars;
using System.Xaml;
using DevExpress.Xpf.Core;
using System;
using SolraDex.AlyCE.Tools.Controls.View;

namespace SolraDex.AlyCE.DescriptorsConfigurator.Views
{
    public partial class EntitiesDetailsView : BaseView
    {
        public EntitiesDetailsView()
        {
            InitializeComponent();
        }

        private void fieldList_GotFocus(object sender, RoutedEventArgs e)
        {
            GridControl gridControl = (GridControl)sender;
            // The focused row is assigned its own current value. The cast above requires the
            // sender to be a GridControl, and the other two grid handlers repeat this pattern.
            gridControl.View.FocusedRow = gridControl.View.FocusedRow;
        }

        private void internalRelationList_GotFocus(object sender, RoutedEventArgs e)
        {
            GridControl gridControl = (GridControl)sender;
            gridControl.View.FocusedRow = gridControl.View.FocusedRow;
        }

        private void externalRelationList_GotFocus(object sender, RoutedEventArgs e)
        {
            GridControl gridControl = (GridControl)sender;
            gridControl.View.FocusedRow = gridControl.View.FocusedRow;
        }

        private void ComboBox_SelectionChanged_1(object sender, SelectionChangedEventArgs e)
        {
            // Collapsing before expanding resets every node, so the whole tree ends up open.
            treeListView.CollapseAllNodes();
            treeListView.ExpandAllNodes();
        }

        private void Tree_Update(object sender, System.Windows.Input.MouseEventArgs e)
        {
            try
            {
                // The selection is read before the collapse and expand, so the first selected node
                // can be focused again afterwards.
                TreeListNode[] tln = tree.GetSelectedNodes();

                treeListView.CollapseAllNodes();
                treeListView.ExpandAllNodes();

                // If no node is selected, this indexing throws and control passes to the catch,
                // leaving focus unchanged.
                treeListView.FocusedNode = tln[0];
            }
            catch
            {
                // The message is only written to the console, and the tree has already been
                // refreshed by this point.
                System.Console.WriteLine("[TreeListView]: created a new property, new internal or external relation. \n Focus on the root node.");
            }
        }
    }
}
