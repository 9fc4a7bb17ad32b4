namespace SolraDex.Alyante.MG_TabelleModulo
{
    /// <summary>
    /// Configurazione di SpB/Incasso TipoProgressivoMG
    /// </summary>
    public class TipoProgressivoMG
    {
        /// <summary>
        /// Progressivi consolidati
        /// </summary>
        public const int Consolidati = 0;
        /// <summary>
        /// Progressivi a tempo reale
        /// </summary>
        public const int TempoReale = 1;
        /// <summary>
        /// Progressivi consolidati per anno
        /// </summary>
        public const int ConsolidatiPerAnno = 2;
        /// <summary>
        /// Ottiene il nome della configurazione
        /// </summary>
        /// <returns>TipoProgressivoMG</returns>
        public static string GetName()
        {
            // The returned name is the storage key and must stay stable even if the class is
            // renamed.
            return "TipoProgressivoMG";
        }
        /// <summary>
        /// Ottiene il default value della configurazione
        /// </summary>
        /// <returns>0</returns>
        public static int? GetDefault()
        {
            // Zero equals Consolidati, so consolidated totals are the default.
            return 0;
        }
    }
}
