/*
 * Hosts the advanced configuration view, binding it to an AdvancedConfigurationViewModel that
 * works through a UIService over the page.
 */
using System.ComponentModel;
using System.Windows.Controls;
using SolnoVio.Configuration.ViewModels;
using SolnoVio.Configuration.ViewModels.Base;

namespace SolnoVio.Configuration
{
    public partial class AdvancedConfigurationPage : Page
    {
        public AdvancedConfigurationPage()
        {
            InitializeComponent();

            // The designer gets no view model, so DataContext stays unset there.
            if (DesignerProperties.GetIsInDesignMode(this))
                return;

            var viewModel = new AdvancedConfigurationViewModel(new UIService(this));
            DataContext = viewModel;
        }
    }
}
