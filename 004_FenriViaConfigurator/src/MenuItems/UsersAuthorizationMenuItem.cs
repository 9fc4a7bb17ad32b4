/*
 * Supplies the menu entry for managing user permissions per environment, derived directly from
 * BaseMenuItem and flagged as needing WebApi authentication. Its page is created once, on first
 * access to ContentPage.
 */
using System;
using System.Windows.Controls;
using FenriVia.Configurator.MenuItems.Base;

namespace FenriVia.Configurator.MenuItems
{
    /// <summary>
    /// Selezione gestione autorizzazioni Utenti/Ambienti
    /// </summary>
    public class UsersAuthorizationMenuItem : BaseMenuItem
    {
        /// <summary>
        /// Lazy initializzazione della pagina contenuto
        /// </summary>
        private readonly Lazy<UsersAuthorizationPage> _userAuthorizationPage;

        public UsersAuthorizationMenuItem(IOwnerProvider provider)
            : base(provider, "UserAuthorization.png")
        {
            _userAuthorizationPage = new Lazy<UsersAuthorizationPage>(()=> new UsersAuthorizationPage());
        }

        public override string Name
        {
            get { return "Gestione Utenti e Permessi"; }
        }

        public override string Description
        {
            get { return "Gestione permessi utenti/ambienti"; }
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
            // ShowPanel compares the frame's current content with this value. Returning the cached
            // instance is what lets a second selection of the entry leave the frame untouched.
            get { return _userAuthorizationPage.Value; }
        }
    }
}
