/*
 * Provides a single settings entry with a fixed display name and description. It passes the owner
 * provider and an image file name to its base class and reports that no web API authentication is
 * needed. Its page is created once, on first request.
 */
using SolnoVio.Configuration.MenuItems.Base;
using System;

namespace SolnoVio.Configuration.MenuItems
{
    public class AdvancedConfigurationMenuItem : BaseMenuItem
    {
        readonly Lazy<AdvancedConfigurationPage> _advancedConfigurationPage;

        public AdvancedConfigurationMenuItem(IOwnerProvider provider) : base(provider, "AdvancedSettings.png")
        {
            // No page is built here; the first ContentPage read creates it, and Lazy with default
            // settings returns that same instance on every later read, even across threads.
            _advancedConfigurationPage = new Lazy<AdvancedConfigurationPage>(() => new AdvancedConfigurationPage());
        }
        /// <summary>
        /// Description
        /// </summary>
        public override string Description
        {
            get { return "Configurazione settaggi avanzati di servizio"; }
        }

        /// <summary>
        /// Name
        /// </summary>
        public override string Name
        {
            get { return "Configurazione Avanzata"; }
        }

        /// <summary>
        /// WebApiAuthenticationNeeded
        /// </summary>
        public override bool WebApiAuthenticationNeeded
        {
            get { return false; }
        }

        /// <summary>
        /// ContentPage
        /// </summary>
        public override System.Windows.Controls.Page ContentPage
        {
            get { return _advancedConfigurationPage.Value; }
        }
    }
}
