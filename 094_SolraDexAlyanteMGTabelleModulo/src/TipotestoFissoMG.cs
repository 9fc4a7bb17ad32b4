namespace SolraDex.Alyante.MG_TabelleModulo
{
    /// <summary>
    /// Configurazione di SpB/Incasso TipotestoFissoMG
    /// </summary>
    public class TipotestoFissoMG
    {
        /// <summary>
        /// Prima della domanda
        /// </summary>
        public const int Domanda = 0;
        /// <summary>
        /// Autom. Prima dall'inizio del documento
        /// </summary>
        public const int AutIniDoc = 1;
        /// <summary>
        /// Autom. In fondo al documento
        /// </summary>
        public const int AutFineDoc = 2;
        /// <summary>
        /// In testata
        /// </summary>
        public const int InTestata = 3;
        /// <summary>
        /// Nel piede
        /// </summary>
        public const int NelPiede = 4;
        /// <summary>
        /// Ottiene il nome della configurazione
        /// </summary>
        /// <returns>TipotestoFissoMG</returns>
        public static string GetName()
        {
            // The returned name is the storage key and must stay stable even if the class is
            // renamed.
            return "TipotestoFissoMG";
        }
        /// <summary>
        /// Ottiene il default value della configurazione
        /// </summary>
        /// <returns>0</returns>
        public static int? GetDefault()
        {
            // Zero equals Domanda. The codes match those of TipotestoFissoStringMG and the two
            // must change together.
            return 0;
        }
    }
}
