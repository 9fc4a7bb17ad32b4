/*
 * Provides the main window, exported to MEF under the "MainWindow" contract as a Window.
 */
using System.ComponentModel.Composition;

namespace SolraDex.AlyCE.ProjectGenerator.UserInterface.Windows
{
    using ViewModels;
    using Utility;
    using Properties;

	[Export("MainWindow", typeof(System.Windows.Window))]
    public partial class MainAppWindow : ApplicationWindow
	{
        /// <summary>
        /// MEF fills this import, and the value becomes the DataContext used for bindings.
        /// </summary>
        [Import]
        public MenuViewModel ViewModel
        {
            get { return DataContext as MenuViewModel; }
            set { DataContext = value; }
        }

        public MainAppWindow()
		{
			this.InitializeComponent();

			// Insert code required on object creation below this point.
            this.Icon = TSConstants.GetImageSource(Properties.Resources.SolraDex);

		}
	}
}
