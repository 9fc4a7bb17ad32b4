/*
 * Code-behind for the users page. It attaches its view model outside the designer and forwards
 * refresh requests to it.
 */
using FenriVia.Configurator.ViewModels;
using FenriVia.Configurator.ViewModels.Base;
using System.Windows.Controls;

namespace FenriVia.Configurator
{
    /// <summary>
    /// Interaction logic for UsersConfigurationPage.xaml
    /// </summary>
    public partial class UsersConfigurationPage : Page, ICanRefreshData
    {
        public UsersConfigurationPage()
        {
            InitializeComponent();
            if (System.ComponentModel.DesignerProperties.GetIsInDesignMode(this))
                return;
            IUIService service = new UIService(this);
            var vm = new UsersConfigurationViewModel(service);
            this.DataContext = vm;
        }

        public void Refresh()
        {
            // The cast assumes the constructor ran outside design mode; in the designer
            // DataContext is never set.
            var vm = (UsersConfigurationViewModel)this.DataContext;
            vm.Refresh(false);
        }
    }
}
