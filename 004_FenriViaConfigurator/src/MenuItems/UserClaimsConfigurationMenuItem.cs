/*
 * Supplies the menu entry that associates claims with users, deriving from
 * BaseMenuItemWithActivation and requiring WebApi authentication first. The
 * UserClaimsConfigurationPage is created on the first ContentPage read, and the same instance is
 * returned afterwards.
 */
using System;
using System.Windows.Controls;
using FenriVia.Configurator.MenuItems.Base;

namespace FenriVia.Configurator.MenuItems
{
    /// <summary>
    /// Selezione anagrafica utenti/claim associate
    /// </summary>
    public class UserClaimsConfigurationMenuItem : BaseMenuItemWithActivation
    {
        /// <summary>
        /// Lazy initializzazione della pagina contenuto
        /// </summary>
        private readonly Lazy<UserClaimsConfigurationPage> _userClaimsConfigurationPage; 

        public UserClaimsConfigurationMenuItem(IOwnerProvider provider)
            : base(provider, "ConfigureUsersClaims.png")
        {
            // Wrapping construction in Lazy means the page is not created until ContentPage is
            // read. Lazy's default mode also runs the factory at most once if reads race.
            _userClaimsConfigurationPage = new Lazy<UserClaimsConfigurationPage>(()=> new UserClaimsConfigurationPage());
        }
        
        public override string Name
        {
            get { return "Gestione Claims per Utente"; }
        }

        public override string Description
        {
            get { return "Associazione claims per utente"; }
        }

        public override bool WebApiAuthenticationNeeded
        {
            get { return true; }
        }

        /// <summary>
        /// Pagina dettaglio
        /// </summary>
        public override Page ContentPage
        {
            get { return _userClaimsConfigurationPage.Value; }
        }
    }
}
