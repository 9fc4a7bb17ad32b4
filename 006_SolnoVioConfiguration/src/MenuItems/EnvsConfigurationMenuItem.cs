using SolnoVio.Configuration.MenuItems.Base;
using System;

namespace SolnoVio.Configuration.MenuItems
{
    /// <summary>
    /// Supplies a settings entry with a constant name and description and an image file name for
    /// its base class. It reports that web API authentication is not needed. It hands out one page
    /// that is built lazily and shared by all later reads.
    /// </summary>
    public class EnvsConfigurationMenuItem : BaseMenuItem
    {
        readonly Lazy<EnvsConfigurationPage> _environmentConfigurationPage;

        public EnvsConfigurationMenuItem(IOwnerProvider provider) : base(provider, "ConfigureEnvironment.png")
        {
            // The page constructor runs only on the first ContentPage read; Lazy then caches the
            // instance, so every later read returns the same page.
            _environmentConfigurationPage = new Lazy<EnvsConfigurationPage>(() => new EnvsConfigurationPage());
        }
        /// <summary>
        /// Description
        /// </summary>
        public override string Description
        {
            get { return "Configurazione ambienti di lavoro"; }
        }

        /// <summary>
        /// Name
        /// </summary>
        public override string Name
        {
            get { return "Anagrafica Ambienti"; }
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
            get { return _environmentConfigurationPage.Value; }
        }
    }
}
