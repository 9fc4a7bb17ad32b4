/*
 * Supplies the menu entry for the claims registry and its default values, deriving from
 * BaseMenuItemWithActivation instead of BaseMenuItem. Its page is built on the first ContentPage
 * read, and the same instance is returned from then on.
 */
using System;
using System.Windows.Controls;
using FenriVia.Configurator.MenuItems.Base;

namespace FenriVia.Configurator.MenuItems
{
    /// <summary>
    /// Selezione anagrafica Claims
    /// </summary>
    public class ClaimsConfigurationMenuItem : BaseMenuItemWithActivation
    {
        /// <summary>
        /// Lazy initializzazione della pagina contenuto
        /// </summary>
        private readonly Lazy<ClaimsConfigurationPage> _claimsConfigurationPage;

        public ClaimsConfigurationMenuItem(IOwnerProvider provider)
            : base(provider, "ConfigureClaims.png")
        {
            _claimsConfigurationPage = new Lazy<ClaimsConfigurationPage>(() => new ClaimsConfigurationPage());
        }

        public override string Name
        {
            get { return "Anagrafica Claims"; }
        }

        public override string Description
        {
            get { return "Lista delle claims e gestione valori di default"; }
        }

        public override bool WebApiAuthenticationNeeded
        {
            // True marks this entry as needing WebApi authentication first.
            get { return true; }
        }

        /// <summary>
        /// Pagina di dettaglio
        /// </summary>
        public override Page ContentPage
        {
            // Reading Value runs the factory once; later reads, including the repeated ones inside
            // ShowPanel, get the same page.
            get { return _claimsConfigurationPage.Value; }
        }
    }
}
