/*
 * Code-behind for the EmptyPropertyInfoView XAML user control; the constructor only loads its
 * markup.
 */
using System.Windows;
using System.Windows.Controls;


namespace SolraDex.AlyCE.DescriptorsConfigurator.Views
{
	/// <summary>
	/// Interaction logic for EmptyPropertyInfoView.xaml
	/// </summary>
	public partial class EmptyPropertyInfoView : UserControl
	{
		
		public EmptyPropertyInfoView()
		{
			this.InitializeComponent();
			
		}
		
		
	}
}
