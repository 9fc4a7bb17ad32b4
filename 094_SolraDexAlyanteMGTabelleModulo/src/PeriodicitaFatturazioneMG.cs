namespace SolraDex.Alyante.MG_TabelleModulo
{
    /// <summary>
    /// Configurazione di SpB/Incasso Periodicita_FatturazioneMG
    /// </summary>
    public class PeriodicitaFatturazioneMG
    {
        /// <summary>
        /// Non definito
        /// </summary>
        public const int NonDefinito = 0;
        /// <summary>
        /// Mensile
        /// </summary>
        public const int Mensile = 1;
        /// <summary>
        /// Quindicinale
        /// </summary>
        public const int Quindicinale = 2;
        /// <summary>
        /// Settimanale
        /// </summary>
        public const int Settimanale = 3;
        /// <summary>
        /// Ottiene il nome della configurazione
        /// </summary>
        /// <returns>PeriodicitaFatturazioneMG</returns>
        public static string GetName()
        {
            // The returned name is the storage key and must stay stable even if the class is
            // renamed.
            return "PeriodicitaFatturazioneMG";
        }
        /// <summary>
        /// Ottiene il default value della configurazione
        /// </summary>
        /// <returns>0</returns>
        public static int? GetDefault()
        {
            // Zero equals NonDefinito, so by default no billing period is set.
            return 0;
        }
    }
}
