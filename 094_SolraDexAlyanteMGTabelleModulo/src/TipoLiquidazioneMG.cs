namespace SolraDex.Alyante.MG_TabelleModulo
{
    /// <summary>
    /// Configurazione di SpB/Incasso Provvigioni/TipoLiquidazioneMG
    /// </summary>
    public class TipoLiquidazioneMG
    {
        /// <summary>
        /// Nessuna scelta
        /// </summary>
        public const int NessunaScelta = 0;
        /// <summary>
        /// Per Importi
        /// </summary>
        public const int PerImporto = 1;
        /// <summary>
        /// Per Scaduto
        /// </summary>
        public const int PerScaduto = 2;
        /// <summary>
        /// Per Pagato
        /// </summary>
        public const int PerPagato = 3;
        /// <summary>
        /// Ottiene il nome della configurazione
        /// </summary>
        /// <returns>TipoLiquidazioneMG</returns>
        public static string GetName()
        {
            // This string is the lookup key for the setting and must stay stable even if the class
            // is renamed.
            return "TipoLiquidazioneMG";
        }
        /// <summary>
        /// Ottiene il default value della configurazione
        /// </summary>
        /// <returns>0</returns>
        public static int? GetDefault()
        {
            // Zero equals NessunaScelta, meaning no settlement type has been chosen.
            return 0;
        }
    }
}
