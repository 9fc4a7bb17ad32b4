namespace SolraDex.Alyante.MG_TabelleModulo
{
    /// <summary>
    /// Configurazione di SpB/Incasso ControlloFidoMG
    /// </summary>
    public class ControlloFidoMG
    {
        /// <summary>
        /// Come da definizione documento
        /// </summary>
        public const int ComeDoc = 0;
        /// <summary>
        /// Nessun controllo
        /// </summary>
        public const int NoControllo = 1;
        /// <summary>
        /// Con controllo
        /// </summary>
        public const int ConControllo = 2;
        /// <summary>
        /// Ottiene il nome della configurazione
        /// </summary>
        /// <returns>ControlloFidoMG</returns>
        public static string GetName()
        {
            // The returned name is the storage key and must stay stable even if the class is
            // renamed.
            return "ControlloFidoMG";
        }
        /// <summary>
        /// Ottiene il default value della configurazione
        /// </summary>
        /// <returns>0</returns>
        public static int? GetDefault()
        {
            // Zero equals ComeDoc, so by default the credit check follows the document definition
            // instead of forcing it on or off.
            return 0;
        }
    }
}
