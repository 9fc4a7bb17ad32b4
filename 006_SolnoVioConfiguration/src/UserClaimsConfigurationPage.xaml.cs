/*
 * Hosts the user claims configuration view and binds it to a UserClaimsConfigurationViewModel that
 * works through a UserClaimsUIService over the page. Design mode skips this setup.
 */
using System.ComponentModel;
using System.Windows.Controls;
using SolnoVio.Configuration.ViewModels;
using SolnoVio.Configuration.ViewModels.Base;

namespace SolnoVio.Configuration
{
    public partial class UserClaimsConfigurationPage : Page, ICanRefreshData
    {
        #region [ Construction ]

        public UserClaimsConfigurationPage()
        {
            InitializeComponent();

            if (DesignerProperties.GetIsInDesignMode(this))
                return;

            var viewModel = new UserClaimsConfigurationViewModel(new UserClaimsUIService(this));
            DataContext = viewModel;
        }

        #endregion

        #region [ ICanRefreshData ]

        /// <summary>
        /// Reloads the view model with false and 0 on behalf of ICanRefreshData. The cast relies on
        /// the runtime constructor having set DataContext.
        /// </summary>
        public void Refresh()
        {
            ((UserClaimsConfigurationViewModel)DataContext).Refresh(false, 0);
        }

        #endregion
    }
}
