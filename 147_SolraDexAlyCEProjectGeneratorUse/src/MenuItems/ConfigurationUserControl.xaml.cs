/*
 * WPF control exported through MEF that uses the imported ConfigurationOptionsViewModel as its
 * DataContext and, when a tree node is selected, shows that node's Tag object in the property grid
 * for editing.
 */
using System.ComponentModel.Composition;
using System.Windows;
using System.Windows.Controls;
using SolraDex.AlyCE.ProjectGenerator.UserInterface.ViewModels;
using System.Windows.Forms.Integration;

namespace SolraDex.AlyCE.ProjectGenerator.UserInterface.MenuItems
{
	/// <summary>
	/// Interaction logic for ConfigurationUserControl.xaml
	/// </summary>
	[Export]
	public partial class ConfigurationUserControl : UserControl
	{
		public ConfigurationUserControl()
		{
			this.InitializeComponent();
		}

		[Import]
		public ConfigurationOptionsViewModel ViewModel
		{
			get { return DataContext as ConfigurationOptionsViewModel; }
			set { DataContext = value; }
		}

		private void SetPropertyGridValues(ConfigurationElementViewModel item)
		{
			// A null item or a node without a Tag leaves the grid showing the previous selection
			// rather than clearing it.
			if (item != null && item.Tag != null)
			{
				this.propGrid.SelectedObject = item.Tag;
			}
		}

		private void CfgTree_SelectedItemChanged(object sender, RoutedPropertyChangedEventArgs<object> e)
		{
			// The as cast turns a selection of any other type into null, which
			// SetPropertyGridValues then ignores.
			var item = e.NewValue as ConfigurationElementViewModel;
			SetPropertyGridValues(item);
		}
	}
}
