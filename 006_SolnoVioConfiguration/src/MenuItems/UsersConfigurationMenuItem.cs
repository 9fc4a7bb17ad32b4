using SolnoVio.Configuration.MenuItems.Base;
using System;

namespace SolnoVio.Configuration.MenuItems
{
    /// <summary>
    /// Supplies a fixed entry with a constant name and description, and gives an image file name to
    /// its activation-capable base class. It reports that web API authentication is needed. Its
    /// page is created lazily and reused.
    /// </summary>
    public class UsersConfigurationMenuItem : BaseMenuItemWithActivation
    {
        readonly Lazy<UsersConfigurationPage> _usersConfigurationPage;

        public UsersConfigurationMenuItem(IOwnerProvider provider) : base(provider, "User.png")
        {
            // The page is constructed on the first ContentPage read only; every later read returns
            // that same cached instance.
            _usersConfigurationPage = new Lazy<UsersConfigurationPage>(() => new UsersConfigurationPage());
        }
        /// <summary>
        /// Description
        /// </summary>
        public override string Description
        {
            get { return "Lista utenti di sistema"; }
        }

        /// <summary>
        /// Name
        /// </summary>
        public override string Name
        {
            get { return "Anagrafica Utenti"; }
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
            get { return _usersConfigurationPage.Value; }
        }
    }
}
