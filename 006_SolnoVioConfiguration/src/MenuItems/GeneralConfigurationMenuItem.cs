/*
 * Defines a settings entry with a fixed name and description, and gives its base class the owner
 * provider and an image file name. It reports that no web API authentication is needed. Its page
 * is created on first use and reused afterwards.
 */
using SolnoVio.Configuration.MenuItems.Base;
using System;

namespace SolnoVio.Configuration.MenuItems
{
    public class GeneralConfigurationMenuItem : BaseMenuItem
    {
        readonly Lazy<GeneralConfigurationPage> _generalConfigurationPage;

        public GeneralConfigurationMenuItem(IOwnerProvider provider) : base(provider, "Settings.png")
        {
            // Creating the entry does not create the page; the first ContentPage read does, and
            // the cached instance is returned every time after that.
            _generalConfigurationPage = new Lazy<GeneralConfigurationPage>(() => new GeneralConfigurationPage());
        }
        /// <summary>
        /// Description
        /// </summary>
        public override string Description
        {
            get { return "Installazione, avvio e modifica parametri di servizio"; }
        }

        /// <summary>
        /// Name
        /// </summary>
        public override string Name
        {
            get { return "Installazione Servizio"; }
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
            get { return _generalConfigurationPage.Value; }
        }

    }
}
