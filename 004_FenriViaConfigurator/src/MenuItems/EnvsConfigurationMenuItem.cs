/*
 * Supplies the menu entry for the working-environment registry, with no WebApi authentication
 * requirement. The page is created on the first ContentPage read and then reused, so ShowPanel
 * recognises it when it is already in the frame and returns early.
 */
using System;
using System.Windows.Controls;
using FenriVia.Configurator.MenuItems.Base;

namespace FenriVia.Configurator.MenuItems
{
    /// <summary>
    /// Selezione anagrafica Ambienti
    /// </summary>
    public class EnvsConfigurationMenuItem : BaseMenuItem
    {
        /// <summary>
        /// Lazy initializzazione della pagina contenuto
        /// </summary>
        private readonly Lazy<EnvsConfigurationPage> _environmentConfigurationPage; 

        /// <summary>
        /// A null provider makes the base constructor throw ArgumentNullException before the lazy
        /// page is set up.
        /// </summary>
        public EnvsConfigurationMenuItem(IOwnerProvider provider)
            : base(provider, "ConfigureEnvironment.png")
        {
            _environmentConfigurationPage = new Lazy<EnvsConfigurationPage>(()=> new EnvsConfigurationPage());
        }
        
        public override string Name
        {
            get { return "Anagrafica Ambienti"; }
        }

        public override string Description
        {
            get { return "Configurazione ambienti di lavoro"; }
        }

        public override bool WebApiAuthenticationNeeded
        {
            get { return false; }
        }

        /// <summary>
        /// Pagina dettaglio
        /// </summary>
        public override Page ContentPage
        {
            get{ return _environmentConfigurationPage.Value; }
        }
    }
}
