/*
 * Builds the page's markup, then gives it an AdvancedConfigurationViewModel that reaches the page
 * through a UIService, and binds it as the DataContext.
 */
using FenriVia.Configurator.ViewModels;
using FenriVia.Configurator.ViewModels.Base;
using System.ComponentModel;
using System.Windows;

namespace FenriVia.Configurator
{
    public partial class AdvancedConfigurationPage
    {
        public AdvancedConfigurationPage()
        {
            InitializeComponent();
            // In the designer the constructor stops after InitializeComponent, so no service or
            // view model is created there.
            if (DesignerProperties.GetIsInDesignMode(this))
                return;

            IUIService UIService = new UIService(this);
            AdvancedConfigurationViewModel viewModel = new(UIService);

            DataContext = viewModel;
        }
    }
}
