/*
 * WPF application class whose constructor calls Bootstrap.InitializePlugins, so presentation
 * plugins are set up whenever the application object is created.
 */
using System.Windows;
using System.Windows.Navigation;

namespace SolraDex.AlyCE.DescriptorsConfigurator
{
  public partial class App : System.Windows.Application
  {
    public App()
    {
      SolraDex.AlyCE.Presentation.Plugins.Bootstrap.InitializePlugins();
    }
    void App_LoadCompleted_1(object sender, System.Windows.Navigation.NavigationEventArgs e)
    {
    }
  }

}
