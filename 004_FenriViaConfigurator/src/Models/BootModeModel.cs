using FenriVia.Configurator.Utilities;

namespace FenriVia.Configurator.Models
{
    /// <summary>
    /// Modello dati della configurazione avanzata servizio windows
    /// </summary>
    public class BootModeModel
    {
        /// <summary>
        /// Descrizione del tipo di avvio del servizio
        /// </summary>
        public string Description { get; set; }
        
        /// <summary>
        /// Valore da impostare nel service control
        /// </summary>
        public ServiceUtility.ScStartupMode ScValue { get; set; }
    }
}
