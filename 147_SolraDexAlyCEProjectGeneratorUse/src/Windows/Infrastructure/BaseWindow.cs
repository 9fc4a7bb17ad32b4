/*
 * Gives each window the application icon and lets the view model close the window by raising
 * RequestClose.
 */
namespace SolraDex.AlyCE.ProjectGenerator.UserInterface.Windows.Infrastructure
{
    using System.Windows;
    using ViewModels.Infrastructure;
    using SolraDex.AlyCE.ProjectGenerator.UserInterface.Utility;
    using SolraDex.AlyCE.ProjectGenerator.UserInterface.Properties;
    
    /// <summary>
    /// Common windows definition
    /// </summary>
    public class BaseWindow : Window
    {
        public BaseWindow()
        {
            this.Icon = TSConstants.GetImageSource(SolraDex.AlyCE.ProjectGenerator.UserInterface.Properties.Resources.SolraDex);
            // Each new DataContext implementing IRequestCloseViewModel gets its RequestClose event
            // hooked.
            this.DataContextChanged += BaseWindow_DataContextChanged;
            this.Loaded += BaseWindow_Loaded;
        }

        void BaseWindow_Loaded(object sender, RoutedEventArgs e)
        {
            // Derived windows override OnWindowShow to run code once the window is loaded.
            OnWindowShow();
        }

        protected virtual void OnWindowShow() { }

        private void BaseWindow_DataContextChanged(object sender, DependencyPropertyChangedEventArgs e)
        {
            var viewModel = e.NewValue as IRequestCloseViewModel;
            if (viewModel != null)
            {
                viewModel.RequestClose += ClosableViewModel_RequestClose;
            }
        }

        private void ClosableViewModel_RequestClose(object sender, bool dialogResult)
        {
            // Setting DialogResult is only allowed on a window opened with ShowDialog, and it also
            // closes that window.
            DialogResult = dialogResult;
            Close();
        }
    }
}
