/*
 * Supplies the menu entry for the system user list, derived from BaseMenuItemWithActivation and
 * requiring WebApi authentication. Its UsersConfigurationPage is built lazily on the first
 * ContentPage read and reused afterwards.
 */
using System;
using System.Windows.Controls;
using FenriVia.Configurator.MenuItems.Base;

namespace FenriVia.Configurator.MenuItems
{
    /// <summary>
    /// Selezione anagrafica utenti
    /// </summary>
    public class UsersConfigurationMenuItem : BaseMenuItemWithActivation
    {
        /// <summary>
        /// Lazy initializzazione della pagina contenuto
        /// </summary>
        private readonly Lazy<UsersConfigurationPage> _usersConfigurationPage; 

        public UsersConfigurationMenuItem(IOwnerProvider provider)
            : base(provider, "User.png")
        {
            _usersConfigurationPage = new Lazy<UsersConfigurationPage>(()=> new UsersConfigurationPage());
        }

        public override string Name
        {
            get { return "Anagrafica Utenti"; }
        }

        public override string Description
        {
            get { return "Lista utenti di sistema"; }
        }

        public override bool WebApiAuthenticationNeeded
        {
            // True places this entry among those that require WebApi authentication before use.
            get { return true; }
        }

        /// <summary>
        /// Pagina di dettaglio
        /// </summary>
        public override Page ContentPage
        {
            // Each read returns the one cached page, so any state the page holds survives
            // switching to another entry and back.
            get { return _usersConfigurationPage.Value; }
        }
    }
}
