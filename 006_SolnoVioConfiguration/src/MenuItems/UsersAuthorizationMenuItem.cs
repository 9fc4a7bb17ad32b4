/*
 * Defines a settings entry with a constant name and description, and passes an image file name to
 * its base class. It reports that web API authentication is required. Its single page is built on
 * first request and then shared.
 */
using SolnoVio.Configuration.MenuItems.Base;
using System;

namespace SolnoVio.Configuration.MenuItems
{
    public class UsersAuthorizationMenuItem : BaseMenuItem
    {
        readonly Lazy<UsersAuthorizationPage> _userAuthorizationPage;

        public UsersAuthorizationMenuItem(IOwnerProvider provider) : base(provider, "UserAuthorization.png")
        {
            // No page exists until ContentPage is first read; after that, Lazy returns the cached
            // instance, so the page keeps its state between reads.
            _userAuthorizationPage = new Lazy<UsersAuthorizationPage>(() => new UsersAuthorizationPage());
        }
        /// <summary>
        /// Description
        /// </summary>
        public override string Description
        {
            get { return "Gestione permessi utenti/ambienti"; }
        }

        /// <summary>
        /// Name
        /// </summary>
        public override string Name
        {
            get { return "Gestione Utenti e Permessi"; }
        }

        /// <summary>
        /// WebApiAuthenticationNeeded
        /// </summary>
        public override bool WebApiAuthenticationNeeded
        {
            get { return true; }
        }

        /// <summary>
        /// ContentPage
        /// </summary>
        public override System.Windows.Controls.Page ContentPage
        {
            get { return _userAuthorizationPage.Value; }
        }
    }
}
