namespace SolraDex.Alyante.MG_TabelleModulo
{
    /// <summary>
    /// Configurazione di SpB/Incasso Arrotondamento_Fatture_MG
    /// </summary>
    public class ArrotondamentoFattureMG
    {
        /// <summary>
        /// Nessun Arrotondamento
        /// </summary>
        public const int NoArrotondamento = 0;
        /// <summary>
        /// Arrotondamento Matematico
        /// </summary>
        public const int Matematico = 1;
        /// <summary>
        /// Arrotondamento al Superiore
        /// </summary>
        public const int Superiore = 2;
        /// <summary>
        /// Arrotondamento all''Inferiore
        /// </summary>
        public const int Inferiore = 3;
        /// <summary>
        /// Ottiene il nome della configurazione
        /// </summary>
        /// <returns>ArrotondamentoFattureMG</returns>
        public static string GetName()
        {
            // The returned name is the key under which this setting is stored and looked up, so
            // renaming the class must not change this string.
            return "ArrotondamentoFattureMG";
        }
        /// <summary>
        /// Ottiene il default value della configurazione
        /// </summary>
        /// <returns>0</returns>
        public static int? GetDefault()
        {
            // Zero equals NoArrotondamento, so an unset value means invoices are not rounded; the
            // nullable return type allows other settings to report no default.
            return 0;
        }
    }
}
