namespace SolraDex.Alyante.MG_TabelleModulo
{
    /// <summary>
    /// Configurazione di SpB/Incasso ElencoMG
    /// </summary>
    public class ElencoMG
    {
        /// <summary>
        /// Nessuna
        /// </summary>
        public const int Nessuna = 0;
        /// <summary>
        /// Tutto
        /// </summary>
        public const int TUtte = 1;
        /// <summary>
        /// Solo elenco indentato
        /// </summary>
        public const int Elenco = 2;
        /// <summary>
        /// Ottiene il nome della configurazione
        /// </summary>
        /// <returns>ElencoMG</returns>
        public static string GetName()
        {
            // The returned name is the storage key and must stay stable even if the class is
            // renamed.
            return "ElencoMG";
        }
        /// <summary>
        /// Ottiene il default value della configurazione
        /// </summary>
        /// <returns>0</returns>
        public static int? GetDefault()
        {
            // Zero equals Nessuna, the default.
            return 0;
        }
    }
}
