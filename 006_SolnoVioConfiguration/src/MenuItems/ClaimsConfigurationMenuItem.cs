/*
 * Provides a fixed entry with a constant name and description, and passes an image file name to
 * its activation-capable base class. It reports that web API authentication is required. Its page
 * is created lazily and then reused.
 */
using SolnoVio.Configuration.MenuItems.Base;
using System;

namespace SolnoVio.Configuration.MenuItems
{
    public class ClaimsConfigurationMenuItem : BaseMenuItemWithActivation
    {
        readonly Lazy<ClaimsConfigurationPage> _claimsConfigurationPage;

        public ClaimsConfigurationMenuItem(IOwnerProvider provider) : base(provider, "ConfigureClaims.png")
        {
            // Constructing the entry builds no page; the first ContentPage read creates it, and
            // later reads receive that same instance.
            _claimsConfigurationPage = new Lazy<ClaimsConfigurationPage>(() => new ClaimsConfigurationPage());
        }
        /// <summary>
        /// Description
        /// </summary>
        public override string Description
        {
            get { return "Lista delle claims e gestione valori di default"; }
        }

        /// <summary>
        /// Name
        /// </summary>
        public override string Name
        {
            get { return "Anagrafica Claims"; }
        }

        /// <summary>
        /// WebApiAuthenticationNeeded
        /// </summary>
        public override bool WebApiAuthenticationNeeded
        {
            // Returns true, unlike the general, environment and advanced entries.
            get { return true; }
        }

        /// <summary>
        /// ContentPage
        /// </summary>
        public override System.Windows.Controls.Page ContentPage
        {
            get { return _claimsConfigurationPage.Value; }
        }
    }
}
