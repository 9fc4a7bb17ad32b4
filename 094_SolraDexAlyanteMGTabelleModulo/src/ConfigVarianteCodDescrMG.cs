namespace SolraDex.Alyante.MG_TabelleModulo
{
    /// <summary>
    /// Configurazione di SpB/Incasso Config_Variante_CodDescrMG
    /// </summary>
    public class ConfigVarianteCodDescrMG
    {
        /// <summary>
        /// Codice e descrizione
        /// </summary>
        public const int CodiceEDescrizione = 0;
        /// <summary>
        /// Solo codice senza descrizione
        /// </summary>
        public const int SoloCodice = 1;
        /// <summary>
        /// Solo descrizione
        /// </summary>
        public const int SoloDescrizione = 2;
        /// <summary>
        /// Ottiene il nome della configurazione
        /// </summary>
        /// <returns>ConfigVarianteCodDescrMG</returns>
        public static string GetName()
        {
            // This string is the lookup key for the setting and must stay stable even if the class
            // is renamed.
            return "ConfigVarianteCodDescrMG";
        }
        /// <summary>
        /// Ottiene il default value della configurazione
        /// </summary>
        /// <returns>0</returns>
        public static int? GetDefault()
        {
            // Zero equals CodiceEDescrizione, so by default both code and description are shown.
            return 0;
        }
    }
}
