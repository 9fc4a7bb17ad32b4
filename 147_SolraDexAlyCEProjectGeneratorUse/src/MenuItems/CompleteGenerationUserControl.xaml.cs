/*
 * WPF control exported through MEF; the imported CompleteGenerationViewModel becomes its
 * DataContext, so the XAML bindings read from whatever instance the container supplies.
 */
using System.ComponentModel.Composition;
using System.Windows;
using System.Windows.Controls;
using SolraDex.AlyCE.ProjectGenerator.UserInterface.ViewModels;

namespace SolraDex.AlyCE.ProjectGenerator.UserInterface.MenuItems
{
	/// <summary>
	/// Interaction logic for CompleteGenerationUserControl.xaml
	/// </summary>
	[Export]
	public partial class CompleteGenerationUserControl : UserControl
	{
		public CompleteGenerationUserControl()
		{
			this.InitializeComponent();
		}

		[Import]
		public CompleteGenerationViewModel ViewModel
		{
			// Yields null when the DataContext is empty or holds another type.
			get { return DataContext as CompleteGenerationViewModel; }
			set { DataContext = value; }
		}
	}
}
