namespace SolraDex.Alyante.MG_TabelleModulo
{
    /// <summary>
    /// Configurazione di SpB/Incasso CumuloSpBolliIncassoMG
    /// </summary>
    public class CumuloSpBolliIncassoMG
    {
        /// <summary>
        /// No
        /// </summary>
        public const int No = 0;
        /// <summary>
        /// mensili
        /// </summary>
        public const int mensili = 1;
        /// <summary>
        /// quindicina
        /// </summary>
        public const int quindicina = 2;
        /// <summary>
        /// decade
        /// </summary>
        public const int decade = 3;
        /// <summary>
        /// settimana
        /// </summary>
        public const int settimana = 4;
        /// <summary>
        /// giorno
        /// </summary>
        public const int giorno = 5;
        /// <summary>
        /// Ottiene il nome della configurazione
        /// </summary>
        /// <returns>CumuloSpBolliIncassoMG</returns>
        public static string GetName()
        {
            // This string is the lookup key for the setting and must stay stable even if the class
            // is renamed.
            return "CumuloSpBolliIncassoMG";
        }
        /// <summary>
        /// Ottiene il default value della configurazione
        /// </summary>
        /// <returns>0</returns>
        public static int? GetDefault()
        {
            // Zero equals No, so stamp and collection charges are not accumulated by default;
            // values 1 to 5 name ever shorter periods.
            return 0;
        }
    }
}
