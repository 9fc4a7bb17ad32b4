namespace SolraDex.Alyante.MG_TabelleModulo
{
    /// <summary>
    /// Configurazione di SpB/Incasso Config_Variante_ComposizMG
    /// </summary>
    public class ConfigVarianteComposizMG
    {
        /// <summary>
        /// Non concorre alla composizione
        /// </summary>
        public const int NonConcorre = 0;
        /// <summary>
        /// Automatica
        /// </summary>
        public const int AutomaticaAccodamento = 1;
        /// <summary>
        /// Automatica con codice nella tabella TMV_ProgrCliFor_MG
        /// </summary>
        public const int AutomaticacliforAccodamento = 3;
        /// <summary>
        /// Automatica con codice nella tabella TMV_ProgrCliForVenditaInterna_MG
        /// </summary>
        public const int AutomaticacliforInternaAccodamento = 4;
        /// <summary>
        /// Fissa con intervallo
        /// </summary>
        public const int FissaConIntervallo = 2;
        /// <summary>
        /// Ottiene il nome della configurazione
        /// </summary>
        /// <returns>ConfigVarianteComposizMG</returns>
        public static string GetName()
        {
            // The returned name is the storage key of the setting and must stay stable even if the
            // class is renamed.
            return "ConfigVarianteComposizMG";
        }
        /// <summary>
        /// Ottiene il default value della configurazione
        /// </summary>
        /// <returns>0</returns>
        public static int? GetDefault()
        {
            // Zero equals NonConcorre, so by default the variant takes no part in composing the
            // code. Note that codes 3 and 4 are declared before 2, and values are not in
            // declaration order.
            return 0;
        }
    }
}
