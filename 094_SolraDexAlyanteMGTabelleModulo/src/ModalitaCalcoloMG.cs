namespace SolraDex.Alyante.MG_TabelleModulo
{
    /// <summary>
    /// Configurazione di SpB/Incasso Modalita_CalcoloMG
    /// </summary>
    public class ModalitaCalcoloMG
    {
        /// <summary>
        /// Sempre
        /// </summary>
        public const int Sempre = 0;
        /// <summary>
        /// Attivato Cliente-Fornitore e Articolo
        /// </summary>
        public const int AttivatoCliForArt = 1;
        /// <summary>
        /// Ottiene il nome della configurazione
        /// </summary>
        /// <returns>ModalitaCalcoloMG</returns>
        public static string GetName()
        {
            // This string is the lookup key for the setting and must stay stable even if the class
            // is renamed.
            return "ModalitaCalcoloMG";
        }
        /// <summary>
        /// Ottiene il default value della configurazione
        /// </summary>
        /// <returns>0</returns>
        public static int? GetDefault()
        {
            // Zero equals Sempre, so by default the calculation always applies.
            return 0;
        }
    }
}
