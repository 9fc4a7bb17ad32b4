namespace SolraDex.Alyante.MG_TabelleModulo
{
    /// <summary>
    /// Configurazione di SpB/Incasso Config_ConfigVarianteComposizMGChild
    /// </summary>
    public class ConfigVarianteComposizMGChild
    {
        /// <summary>
        /// Progressivi automatici
        /// </summary>
        public const int Automatica = 0;
        /// <summary>
        /// Progressivi clienti prioritari
        /// </summary>
        public const int ClientePref = 1;
        /// <summary>
        /// Progressivi clienti-fornitori prioritari
        /// </summary>
        public const int CliFornPref = 3;
        /// <summary>
        /// Progressivi fornitori prioritari
        /// </summary>
        public const int FornitorePref = 2;
        /// <summary>
        /// Ottiene il nome della configurazione
        /// </summary>
        /// <returns>ConfigVarianteComposizMGChild</returns>
        public static string GetName()
        {
            // This string is the lookup key for the setting and must stay stable even if the class
            // is renamed.
            return "ConfigVarianteComposizMGChild";
        }
        /// <summary>
        /// Ottiene il default value della configurazione
        /// </summary>
        /// <returns>0</returns>
        public static int? GetDefault()
        {
            // Zero equals Automatica; the codes are not in declaration order, since CliFornPref is
            // 3 and FornitorePref is 2.
            return 0;
        }
    }
}
