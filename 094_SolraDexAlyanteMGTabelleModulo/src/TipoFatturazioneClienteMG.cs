namespace SolraDex.Alyante.MG_TabelleModulo
{
    /// <summary>
    /// Configurazione di SpB/Incasso TipoFatturazioneClienteMG
    /// </summary>
    public class TipoFatturazioneClienteMG
    {
        /// <summary>
        /// Nessuna
        /// </summary>
        public const int Nessuna = 0;
        /// <summary>
        /// Fatturazione
        /// </summary>
        public const int Fatturazione = 1;
        /// <summary>
        /// Registrazione contabile generica
        /// </summary>
        public const int RegistrazioneContabile = 2;
        /// <summary>
        /// Ottiene il nome della configurazione
        /// </summary>
        /// <returns>TipoFatturazioneClienteMG</returns>
        public static string GetName()
        {
            // The returned name is the storage key and must stay stable even if the class is
            // renamed.
            return "TipoFatturazioneClienteMG";
        }
        /// <summary>
        /// Ottiene il default value della configurazione
        /// </summary>
        /// <returns>0</returns>
        public static int? GetDefault()
        {
            // Zero equals Nessuna, so by default no billing or accounting entry is produced.
            return 0;
        }
    }
}
