/*
 * Supplies the menu entry for installing, starting and changing the WebApi service parameters, and
 * it needs no prior WebApi authentication. The page is built lazily, and the same instance is
 * returned on every later read.
 */
using System;
using System.Windows.Controls;
using FenriVia.Configurator.MenuItems.Base;

namespace FenriVia.Configurator.MenuItems
{
    /// <summary>
    /// Menu della configurazione generale dei parametri del Service
    /// </summary>
    public class GeneralConfigurationMenuItem : BaseMenuItem
    {
        /// <summary>
        /// Lazy initializzazione della pagina contenuto
        /// </summary>
        private readonly Lazy<GeneralConfigurationPage> _generalConfigurationPage;

        /// <summary>
        /// The image name must be non-empty, or the base class throws ArgumentNullException. The
        /// base class turns it into a pack URI for Resources/Settings.png inside the executing
        /// assembly.
        /// </summary>
        public GeneralConfigurationMenuItem(IOwnerProvider provider)
            : base(provider, "Settings.png")
        {
            _generalConfigurationPage = new Lazy<GeneralConfigurationPage>(() => new GeneralConfigurationPage());
        }

        public override string Name
        {
            get { return "Installazione/Configurazione WebApi"; }
        }

        public override string Description
        {
            get { return "Installazione, avvio e modifica parametri di servizio WebApi"; }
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
            get { return _generalConfigurationPage.Value; }
        }
    }
}
