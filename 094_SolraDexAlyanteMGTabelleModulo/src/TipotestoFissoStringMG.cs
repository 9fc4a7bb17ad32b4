namespace SolraDex.Alyante.MG_TabelleModulo
{
    /// <summary>
    /// Configurazione di SpB/Incasso TipotestoFissoStringMG
    /// </summary>
    public class TipotestoFissoStringMG
    {
        /// <summary>
        /// Prima della domanda
        /// </summary>
        public const string Domanda = "0";
        /// <summary>
        /// Autom. Prima dall'inizio del documento
        /// </summary>
        public const string AutIniDoc = "1";
        /// <summary>
        /// Autom. In fondo al documento
        /// </summary>
        public const string AutFineDoc = "2";
        /// <summary>
        /// In testata
        /// </summary>
        public const string InTestata = "3";
        /// <summary>
        /// Nel piede
        /// </summary>
        public const string NelPiede = "4";
        /// <summary>
        /// Ottiene il nome della configurazione
        /// </summary>
        /// <returns>TipotestoFissoStringMG</returns>
        public static string GetName()
        {
            // This string is the lookup key for the setting and must stay stable even if the class
            // is renamed.
            return "TipotestoFissoStringMG";
        }
        /// <summary>
        /// Ottiene il default value della configurazione
        /// </summary>
        /// <returns>0</returns>
        public static string GetDefault()
        {
            // The string "0" matches Domanda and the integer default of TipotestoFissoMG; the
            // comparison is between strings, so "00" or " 0" would not match.
            return "0";
        }
    }
}
