/*
 * Hosts the claims configuration view and binds it to a ClaimsConfigurationViewModel that works
 * through a UIService over the page. Through ICanRefreshData, callers can ask the page to reload
 * that view model's data.
 */
using System.ComponentModel;
using System.Windows.Controls;
using SolnoVio.Configuration.ViewModels;
using SolnoVio.Configuration.ViewModels.Base;

namespace SolnoVio.Configuration
{
    public partial class ClaimsConfigurationPage : Page, ICanRefreshData
    {
        #region [ Construction ]

        public ClaimsConfigurationPage()
        {
            InitializeComponent();

            if (DesignerProperties.GetIsInDesignMode(this))
                return;

            var viewModel = new ClaimsConfigurationViewModel(new UIService(this));
            DataContext = viewModel;
        }

        #endregion [ Construction ]

        #region [ ICanRefreshData ]

        /// <summary>
        /// The cast relies on the runtime constructor path having set DataContext, which design
        /// mode skips.
        /// </summary>
        public void Refresh()
        {
            ((ClaimsConfigurationViewModel)DataContext).Refresh(false);
        }

        #endregion [ ICanRefreshData ]
    }
}
