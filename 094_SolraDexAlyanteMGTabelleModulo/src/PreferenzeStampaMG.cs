namespace SolraDex.Alyante.MG_TabelleModulo
{
    /// <summary>
    /// Configurazione di SpB/Incasso PreferenzeStampaMG
    /// </summary>
    public class PreferenzeStampaMG
    {
        /// <summary>
        /// Stampa
        /// </summary>
        public const int Stampa = 0;
        /// <summary>
        /// Fax
        /// </summary>
        public const int Fax = 1;
        /// <summary>
        /// E-mail
        /// </summary>
        public const int Mail = 2;
        /// <summary>
        /// Nessuna Preferenza
        /// </summary>
        public const int NoPreferenza = 3;
        /// <summary>
        /// Cert.Email/PEC
        /// </summary>
        public const int Pec = 4;
        /// <summary>
        /// PDF
        /// </summary>
        public const int Pdf = 5;
        /// <summary>
        /// Parametri generali
        /// </summary>
        public const int ParametriGenerali = 10;
        /// <summary>
        /// Ottiene il nome della configurazione
        /// </summary>
        /// <returns>PreferenzeStampaMG</returns>
        public static string GetName()
        {
            // This string is the lookup key for the setting and must stay stable even if the class
            // is renamed.
            return "PreferenzeStampaMG";
        }
        /// <summary>
        /// Ottiene il default value della configurazione
        /// </summary>
        /// <returns>0</returns>
        public static int? GetDefault()
        {
            // Zero equals Stampa. Values 6 to 9 are unused, and ParametriGenerali is 10, so code
            // must not assume the values are contiguous.
            return 0;
        }
    }
}
