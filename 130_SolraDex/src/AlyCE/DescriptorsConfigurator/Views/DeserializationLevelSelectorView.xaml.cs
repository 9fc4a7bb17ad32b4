/*
 * Code-behind for a tree-list view that, whenever the tree gets a new items source, focuses the
 * bound model's SelectedTreeNode and scrolls it into view.
 */
using System.Windows.Controls;
using System.Windows;
using SolraDex.AlyCE.DescriptorsConfigurator.ViewModels;

namespace SolraDex.AlyCE.DescriptorsConfigurator.Views
{
	/// <summary>
	/// Interaction logic for DeserializationLevelSelectorView.xaml
	/// </summary>
	public partial class DeserializationLevelSelectorView : UserControl
	{
		
		public DeserializationLevelSelectorView()
		{
			this.InitializeComponent();			
		}
		
        private void CheckEdit_Checked_1(object sender, RoutedEventArgs e)
        {
           
        }

        private void tree_ItemsSourceChanged(object sender, DevExpress.Xpf.Grid.ItemsSourceChangedEventArgs e)
        {
            if (e.NewItemsSource != null)
            {
                // The DataContext is cast directly, so it must be a
                // DeserializationLevelSelectorViewModel whenever a non-null source arrives.
                this.treeListView.FocusedRow = ((DeserializationLevelSelectorViewModel)(this.DataContext)).SelectedTreeNode;
                // The row handle is read after focusing, so it refers to the node just selected.
                this.treeListView.ScrollIntoView(this.treeListView.FocusedRowHandle);
            }
        }
    }
}
