/*
 * WPF control exported through MEF whose DataContext is the imported
 * SingleComponentGenerationViewModel, so its XAML bindings target that instance.
 */
namespace SolraDex.AlyCE.ProjectGenerator.UserInterface.MenuItems
{
	using System.ComponentModel.Composition;
	using System.Windows;
	using System.Windows.Controls;
	using SolraDex.AlyCE.ProjectGenerator.UserInterface.ViewModels;

	/// <summary>
	/// Interaction logic for SingleComponentUserControl.xaml
	/// </summary>
	[Export]
	public partial class SingleComponentUserControl : UserControl
	{
		public SingleComponentUserControl()
		{
			this.InitializeComponent();
		}

		[Import]
		public SingleComponentGenerationViewModel ViewModel
		{
			// Returns null if the DataContext was set to something else.
			get { return DataContext as SingleComponentGenerationViewModel; }
			set { DataContext = value; }
		}
	}
}
