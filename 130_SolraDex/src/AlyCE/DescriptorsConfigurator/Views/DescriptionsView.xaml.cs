/*
 * Code-behind for the DescriptionsView XAML user control; the constructor only loads its markup.
 */
using System.Windows;
using System.Windows.Controls;
using DevExpress.Xpf.Editors;

namespace SolraDex.AlyCE.DescriptorsConfigurator.Views
{
    /// <summary>
	/// Interaction logic for DescriptionsView.xaml
	/// </summary>
	public partial class DescriptionsView : UserControl
	{
		public DescriptionsView()
		{
			this.InitializeComponent();			
		}
	}
}
