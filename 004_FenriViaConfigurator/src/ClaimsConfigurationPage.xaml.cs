/*
 * Sets up the claims page by wrapping it in a UIService, handing that to a new
 * ClaimsConfigurationViewModel and binding it as DataContext, except in the designer. Refresh
 * casts that DataContext back and calls the view model's Refresh with false, so it relies on the
 * constructor having run outside design mode.
 */
using FenriVia.Configurator.ViewModels;
using FenriVia.Configurator.ViewModels.Base;
using System.ComponentModel;
using System.Windows;
using System.Windows.Controls;

namespace FenriVia.Configurator
{
    public partial class ClaimsConfigurationPage : ICanRefreshData
    {
        public ClaimsConfigurationPage()
        {
            InitializeComponent();
            if (DesignerProperties.GetIsInDesignMode(this))
                return;

            IUIService UIService = new UIService(this);
            ClaimsConfigurationViewModel viewModel = new(UIService);

            DataContext = viewModel;
        }

        public void Refresh()
        {
            ClaimsConfigurationViewModel viewModel = (ClaimsConfigurationViewModel)DataContext;
            viewModel.Refresh(false);
        }
    }
}
