using System;
using System.ComponentModel;
using System.Windows.Controls;

namespace FenriVia.Configurator.MenuItems.Base
{

    /// <summary>
    /// IMenuItem
    /// </summary>
    public interface IMenuItem : INotifyPropertyChanged
    {
        /// <summary>
        /// Name
        /// </summary>
        string Name { get; }

        /// <summary>
        /// Description
        /// </summary>
        string Description { get; }

        /// <summary>
        /// ImageUri
        /// </summary>
        Uri ImageUri { get; }

        /// <summary>
        /// ShowPanel
        /// </summary>
        void ShowPanel();

        /// <summary>
        /// The page shown for this item.
        /// </summary>
        Page ContentPage { get; }

        /// <summary>
        /// True when the item requires web API authentication.
        /// </summary>
        bool WebApiAuthenticationNeeded { get; }

        /// <summary>
        /// Settable through the interface as well as readable.
        /// </summary>
        bool IsActive { get; set; }
    }
}
