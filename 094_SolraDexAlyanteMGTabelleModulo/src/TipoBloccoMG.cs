namespace SolraDex.Alyante.MG_TabelleModulo
{
    /// <summary>
    /// Configurazione di SpB/Incasso TipoBloccoMG
    /// </summary>
    public class TipoBloccoMG
    {
        /// <summary>
        /// Nessuno
        /// </summary>
        public const int Nessuno = 0;
        /// <summary>
        /// Senza sblocco provvisorio
        /// </summary>
        public const int NoSblocco = 1;
        /// <summary>
        /// Con sblocco provvisorio
        /// </summary>
        public const int ConSblocco = 2;
        /// <summary>
        /// Ottiene il nome della configurazione
        /// </summary>
        /// <returns>TipoBloccoMG</returns>
        public static string GetName()
        {
            // The returned name is the storage key and must stay stable even if the class is
            // renamed.
            return "TipoBloccoMG";
        }
        /// <summary>
        /// Ottiene il default value della configurazione
        /// </summary>
        /// <returns>0</returns>
        public static int? GetDefault()
        {
            // Zero equals Nessuno, so by default there is no block.
            return 0;
        }
    }
}
