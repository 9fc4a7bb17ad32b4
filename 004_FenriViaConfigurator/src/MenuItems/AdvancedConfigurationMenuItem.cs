/*
 * Supplies the menu entry for advanced service settings. The base constructor turns the image name
 * into a pack URI under the assembly's Resources folder. The AdvancedConfigurationPage is built
 * only when ContentPage is first read, and the base class's ShowPanel then puts that one page
 * instance into the provider's frame.
 */
using System;
using System.Windows.Controls;
using FenriVia.Configurator.MenuItems.Base;

namespace FenriVia.Configurator.MenuItems
{
    /// <summary>
    /// Menu di configurazione avanzata dei parametri del Jalvotro Service
    /// </summary>
    public class AdvancedConfigurationMenuItem : BaseMenuItem
    {
        /// <summary>
        /// Lazy initializzazione della pagina contenuto
        /// </summary>
        private readonly Lazy<AdvancedConfigurationPage> _advancedConfigurationPage;

        public AdvancedConfigurationMenuItem(IOwnerProvider provider)
            : base(provider, "AdvancedSettings.png")
        {
            // A single lazily built instance keeps the page's state between selections. It also
            // lets ShowPanel skip reassigning a frame that already shows it.
            _advancedConfigurationPage = new Lazy<AdvancedConfigurationPage>(() => new AdvancedConfigurationPage());
        }

        public override string Name
        {
            get { return "Configurazione Avanzata"; }
        }

        public override string Description
        {
            get { return "Configurazione settaggi avanzati di servizio"; }
        }

        public override bool WebApiAuthenticationNeeded
        {
            get { return false; }
        }

        /// <summary>
        /// Pagina di dettaglio
        /// </summary>
        public override Page ContentPage
        {
            get { return _advancedConfigurationPage.Value; }
        }
    }
}
