namespace SolraDex.Alyante.MG_TabelleModulo
{
    /// <summary>
    /// Configurazione di SpB/Incasso Config_Variante_NaturaMG
    /// </summary>
    public class ConfigVarianteNaturaMG
    {
        /// <summary>
        /// Alfanumerica
        /// </summary>
        public const int Alfanumerica = 0;
        /// <summary>
        /// Numerica
        /// </summary>
        public const int Numerica = 1;
        /// <summary>
        /// Ottiene il nome della configurazione
        /// </summary>
        /// <returns>ConfigVarianteNaturaMG</returns>
        public static string GetName()
        {
            // The returned name is the storage key and must stay stable even if the class is
            // renamed.
            return "ConfigVarianteNaturaMG";
        }
        /// <summary>
        /// Ottiene il default value della configurazione
        /// </summary>
        /// <returns>0</returns>
        public static int? GetDefault()
        {
            // Zero equals Alfanumerica, the default nature of a variant.
            return 0;
        }
    }
}
