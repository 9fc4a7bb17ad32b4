/*
 * Code-behind for the PropertyTPHSelectorView XAML user control; the constructor only loads its
 * markup.
 */
using System.Windows;
using System.Windows.Controls;

namespace SolraDex.AlyCE.DescriptorsConfigurator.Views
{
	/// <summary>
	/// Interaction logic for PropertyTPHSelectorView.xaml
	/// </summary>
	public partial class PropertyTPHSelectorView : UserControl
	{
		public PropertyTPHSelectorView()
		{
			this.InitializeComponent();
		}
	}
}
