/*
 * Supplies the menu entry for installing and configuring the JalvotroMonitor service, whose page
 * class comes from the Views namespace. Creating the page waits until ContentPage is first read,
 * and that one instance is kept.
 */
using System;
using System.Windows.Controls;
using FenriVia.Configurator.MenuItems.Base;
using FenriVia.Configurator.Views;

namespace FenriVia.Configurator.MenuItems
{
    /// <summary>
    /// Menu di configurazione del JalvotroMonitor
    /// </summary>
    public class GMEConfigurationMenuItem : BaseMenuItem
    {
        /// <summary>
        /// Lazy initializzazione della pagina contenuto
        /// </summary>
        private readonly Lazy<GMEConfigurationPage> _gmeConfigurationPage;

        public GMEConfigurationMenuItem(IOwnerProvider provider)
            : base(provider, "ConfigureGME.png")
        {
            _gmeConfigurationPage = new Lazy<GMEConfigurationPage>(() => new GMEConfigurationPage());
        }

        public override string Name
        {
            get { return "Installazione/Configurazione JalvotroMonitor"; }
        }

        public override string Description
        {
            get { return "Installazione e configurazione servizio JalvotroMonitor Eventi"; }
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
            // When ShowPanel puts this page into the frame and the page implements
            // ICanRefreshData, the base class then calls Refresh on it.
            get { return _gmeConfigurationPage.Value; }
        }
    }
}
