namespace SolraDex.Alyante.MG_TabelleModulo
{
    /// <summary>
    /// Configurazione di SpB/Incasso StampaDescrizioneMG
    /// </summary>
    public class StampaDescrizioneMG
    {
        /// <summary>
        /// Base
        /// </summary>
        public const int Base = 0;
        /// <summary>
        /// Lingua
        /// </summary>
        public const int Lingua = 1;
        /// <summary>
        /// Entrambe
        /// </summary>
        public const int Entrambe = 2;
        /// <summary>
        /// Ottiene il nome della configurazione
        /// </summary>
        /// <returns>StampaDescrizioneMG</returns>
        public static string GetName()
        {
            // This string is the lookup key for the setting and must stay stable even if the class
            // is renamed.
            return "StampaDescrizioneMG";
        }
        /// <summary>
        /// Ottiene il default value della configurazione
        /// </summary>
        /// <returns>0</returns>
        public static int? GetDefault()
        {
            // Zero equals Base, so by default only the base description is printed.
            return 0;
        }
    }
}
