namespace SolraDex.Alyante.MG_TabelleModulo
{
    /// <summary>
    /// Configurazione di SpB/Incasso TipoQuantitaMG
    /// </summary>
    public class TipoQuantitaMG
    {
        /// <summary>
        /// Quantità 1
        /// </summary>
        public const int Quantita1 = 1;
        /// <summary>
        /// Quantità 2
        /// </summary>
        public const int Quantita2 = 2;
        /// <summary>
        /// Ottiene il nome della configurazione
        /// </summary>
        /// <returns>TipoQuantitaMG</returns>
        public static string GetName()
        {
            // This string is the lookup key for the setting and must stay stable even if the class
            // is renamed.
            return "TipoQuantitaMG";
        }
        /// <summary>
        /// Ottiene il default value della configurazione
        /// </summary>
        /// <returns>1</returns>
        public static int? GetDefault()
        {
            // There is no zero code here, so the default is 1, Quantita1; any other value outside
            // 1 and 2 has no meaning.
            return 1;
        }
    }
}
