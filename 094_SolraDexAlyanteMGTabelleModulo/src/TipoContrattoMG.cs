namespace SolraDex.Alyante.MG_TabelleModulo
{
    /// <summary>
    /// Configurazione di SpB/Incasso TipoContrattoMG
    /// </summary>
    public class TipoContrattoMG
    {
        /// <summary>
        /// Come anagrafica generale
        /// </summary>
        public const int ComeAnagGen = 99;
        /// <summary>
        /// No
        /// </summary>
        public const int No = 0;
        /// <summary>
        /// Si
        /// </summary>
        public const int Si = 1;
        /// <summary>
        /// Fatturato Annuo maggiore 3000
        /// </summary>
        public const int Maggiore3000 = 2;
        /// <summary>
        /// Periodici
        /// </summary>
        public const int Periodici = 3;
        /// <summary>
        /// Ottiene il nome della configurazione
        /// </summary>
        /// <returns>TipoContrattoMG</returns>
        public static string GetName()
        {
            // This string is the lookup key for the setting and must stay stable even if the class
            // is renamed.
            return "TipoContrattoMG";
        }
        /// <summary>
        /// Ottiene il default value della configurazione
        /// </summary>
        /// <returns>99</returns>
        public static int? GetDefault()
        {
            // Unlike the other settings the default is not zero but ComeAnagGen, 99, so an unset
            // value defers to the general registry; zero here means No.
            return TipoContrattoMG.ComeAnagGen;
        }
    }
}
