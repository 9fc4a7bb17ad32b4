/*
 * Provides a fixed entry with a constant name and description, and passes an image file name to
 * its activation-capable base class. It reports that web API authentication is needed. It exposes
 * one page that is constructed lazily and then reused.
 */
using SolnoVio.Configuration.MenuItems.Base;
using System;

namespace SolnoVio.Configuration.MenuItems
{
    public class UserClaimsConfigurationMenuItem : BaseMenuItemWithActivation
    {
        readonly Lazy<UserClaimsConfigurationPage> _userClaimsConfigurationPage;

        public UserClaimsConfigurationMenuItem(IOwnerProvider provider) : base(provider, "ConfigureUsersClaims.png")
        {
            // The page is not created with the entry; the first ContentPage read constructs it,
            // and Lazy returns that instance on all later reads.
            _userClaimsConfigurationPage = new Lazy<UserClaimsConfigurationPage>(() => new UserClaimsConfigurationPage());
        }
        /// <summary>
        /// Description
        /// </summary>
        public override string Description
        {
            get { return "Associazione claims per utente"; }
        }

        /// <summary>
        /// Name
        /// </summary>
        public override string Name
        {
            get { return "Gestione Claims per Utente"; }
        }

        /// <summary>
        /// WebApiAuthenticationNeeded
        /// </summary>
        public override bool WebApiAuthenticationNeeded
        {
            // Returns true, like the claims and users entries.
            get { return true; }
        }

        /// <summary>
        /// ContentPage
        /// </summary>
        public override System.Windows.Controls.Page ContentPage
        {
            get { return _userClaimsConfigurationPage.Value; }
        }
    }
}
