namespace SolraDex.Alyante.MG_TabelleModulo
{
    /// <summary>
    /// Configurazione di SpB/Incasso ItaliaEsteroMG
    /// </summary>
    public class ItaliaEsteroMG
    {
        /// <summary>
        /// Italia
        /// </summary>
        public const int Italia = 0;
        /// <summary>
        /// Estero
        /// </summary>
        public const int Estero = 1;
        /// <summary>
        /// Ottiene il nome della configurazione
        /// </summary>
        /// <returns>ItaliaEsteroMG</returns>
        public static string GetName()
        {
            // The returned name is the storage key and must stay stable even if the class is
            // renamed.
            return "ItaliaEsteroMG";
        }
        /// <summary>
        /// Ottiene il default value della configurazione
        /// </summary>
        /// <returns>0</returns>
        public static int? GetDefault()
        {
            // Zero equals Italia, the default.
            return 0;
        }
    }
}
