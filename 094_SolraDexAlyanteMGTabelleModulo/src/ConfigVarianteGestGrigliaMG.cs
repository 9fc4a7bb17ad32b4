namespace SolraDex.Alyante.MG_TabelleModulo
{
    /// <summary>
    /// Configurazione di SpB/Incasso Config_Variante_GestGrigliaMG
    /// </summary>
    public class ConfigVarianteGestGrigliaMG
    {
        /// <summary>
        /// No
        /// </summary>
        public const int No = 0;
        /// <summary>
        /// Articolo di primo livello - Dettaglio su riga documento
        /// </summary>
        public const int Livello1Dettaglio = 1;
        /// <summary>
        /// Secondo livello tramite selezione Manuale
        /// </summary>
        public const int Livello2SelezioneManuale = 2;
        /// <summary>
        /// Secondo livello tramite selezione Automatica e Popola griglie secondo articolo/variante
        /// </summary>
        public const int Livello2VisualizzazioneAutomatica = 3;
        /// <summary>
        /// Secondo livello tramite selezione delle varianti su griglia da selezione (deposito, lotto)
        /// </summary>
        public const int Livello2VariantiSuGriglia = 4;
        /// <summary>
        /// Ottiene il nome della configurazione
        /// </summary>
        /// <returns>ConfigVarianteGestGrigliaMG</returns>
        public static string GetName()
        {
            // This string is the lookup key for the setting and must stay stable even if the class
            // is renamed.
            return "ConfigVarianteGestGrigliaMG";
        }
        /// <summary>
        /// Ottiene il default value della configurazione
        /// </summary>
        /// <returns>0</returns>
        public static int? GetDefault()
        {
            // Zero equals No, so by default grid handling of variants is off; values 1 to 4 select
            // the level and mode.
            return 0;
        }
    }
}
