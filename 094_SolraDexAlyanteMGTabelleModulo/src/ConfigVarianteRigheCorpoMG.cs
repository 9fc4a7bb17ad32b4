namespace SolraDex.Alyante.MG_TabelleModulo
{
    /// <summary>
    /// Configurazione di SpB/Incasso Config_VarianteRigheCorpoMG
    /// </summary>
    public class ConfigVarianteRigheCorpoMG
    {
        /// <summary>
        /// Righe di corpo analitiche
        /// </summary>
        public const int RighediCorpoAnalitiche = 0;
        /// <summary>
        /// Una riga senza dettaglio dei movimenti progressivi
        /// </summary>
        public const int UnicaRigaSenzaMovProgressivi = 1;
        /// <summary>
        /// Una riga con dettaglio dei movimenti progressivi
        /// </summary>
        public const int UnicaRigaConMovProgressivi = 2;
        /// <summary>
        /// Ottiene il nome della configurazione
        /// </summary>
        /// <returns>ConfigVarianteRigheCorpoMG</returns>
        public static string GetName()
        {
            // This string is the lookup key for the setting and must stay stable even if the class
            // is renamed.
            return "ConfigVarianteRigheCorpoMG";
        }
        /// <summary>
        /// Ottiene il default value della configurazione
        /// </summary>
        /// <returns>0</returns>
        public static int? GetDefault()
        {
            // Zero equals RighediCorpoAnalitiche, so by default each body line is kept analytic
            // instead of collapsed into one.
            return 0;
        }
    }
}
