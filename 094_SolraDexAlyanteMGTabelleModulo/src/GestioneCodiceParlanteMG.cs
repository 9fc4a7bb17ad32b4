namespace SolraDex.Alyante.MG_TabelleModulo
{
    /// <summary>
    /// Configurazione di SpB/Incasso GestioneCodiceParlanteMG
    /// </summary>
    public class GestioneCodiceParlanteMG
    {
        /// <summary>
        /// Struttura libera
        /// </summary>
        public const int StrutturaLibera = 0;
        /// <summary>
        /// Struttura gerarchica
        /// </summary>
        public const int StrutturaGerarchica = 1;
        /// <summary>
        /// Ottiene il nome della configurazione
        /// </summary>
        /// <returns>GestioneCodiceParlanteMG</returns>
        public static string GetName()
        {
            // This string is the lookup key for the setting and must stay stable even if the class
            // is renamed.
            return "GestioneCodiceParlanteMG";
        }
        /// <summary>
        /// Ottiene il default value della configurazione
        /// </summary>
        /// <returns>0</returns>
        public static int? GetDefault()
        {
            // Zero equals StrutturaLibera, the default code structure.
            return 0;
        }
    }
}
