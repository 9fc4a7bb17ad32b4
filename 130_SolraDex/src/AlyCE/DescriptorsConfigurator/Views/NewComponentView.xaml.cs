/*
 * Code-behind for the NewComponentView XAML view; it derives from BaseView and its constructor
 * does nothing beyond loading the markup through InitializeComponent.
 */
using System.Windows;
using System.Windows.Controls;
using SolraDex.AlyCE.DescriptorsConfigurator.Misc;
using SolraDex.AlyCE.DescriptorsConfigurator.ViewModels;
using SolraDex.AlyCE.Tools.Controls.View;
using SolraDex.AlyCE.DescriptorsConfigurator.Dialogs;
using SolraDex.AlyCE.DescriptorsConfigurator.Model;

namespace SolraDex.AlyCE.DescriptorsConfigurator.Views
{
	/// <summary>
	/// Interaction logic for NewComponentView.xaml
	/// </summary>
	public partial class NewComponentView : BaseView
	{
		public NewComponentView()
		{
			this.InitializeComponent();
           
		}
	}
}
