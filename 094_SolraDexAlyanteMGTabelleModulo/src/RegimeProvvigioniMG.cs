namespace SolraDex.Alyante.MG_TabelleModulo
{
    /// <summary>
    /// Configurazione di SpB/Incasso RegimeProvvigioniMG
    /// </summary>
    public class RegimeProvvigioniMG
    {
        /// <summary>
        /// No calcolo provvigione/Calcolo da provvigione cliente/fornitore/categoria provvigione
        /// </summary>
        public const int NoCalcoloProvvigioni = 0;
        /// <summary>
        /// Provvigione di Agente
        /// </summary>
        public const int AgenteMG = 1;
        /// <summary>
        /// Provvigione di cliente/fornitore speifico
        /// </summary>
        public const int Cliente = 2;
        /// <summary>
        /// Provvigione in anagrafica articolo MG
        /// </summary>
        public const int AnagArticoloMG = 3;
        /// <summary>
        /// Provvigione in anagrafica articolo parlante/anagrafica agente
        /// </summary>
        public const int AnagArticoloMGAgenteMG = 4;
        /// <summary>
        /// Provvigione da listino provvigioni fisso senza cliente/fornitore
        /// </summary>
        public const int ListinoFisso = 5;
        /// <summary>
        /// Provvigione da listino provvigioni con mastri predefiniti per cliente/fornitore
        /// </summary>
        public const int ListinoCliFor = 6;
        /// <summary>
        /// Provvigione da listino provvigioni fisso con sconti a scaglioni/sconti maggiorazioni
        /// </summary>
        public const int ListinoFissoScagliScMagg = 7;
        /// <summary>
        /// Provvigioni da listino provvigioni utilizzato in documento
        /// </summary>
        public const int ListinoUtilizzato = 8;
        /// <summary>
        /// Provvigioni da listino provvigioni utilizzato in gestioni provvigioni
        /// </summary>
        public const int ListinoUtilizSoloGest = 9;
        /// <summary>
        /// Provvigioni da listino provvigioni utilizzato da parametro di liquidazione
        /// </summary>
        public const int ListinoUtilizProvList = 10;
        /// <summary>
        /// Provvigioni da ultima lettera di invarico a percentuale fatturato
        /// </summary>
        public const int ScaglFatturato = 13;
        /// <summary>
        /// Provvigioni da condizioni multiple
        /// </summary>
        public const int CondMultiple = 14;
        /// <summary>
        /// Provvigioni da listini parametrici
        /// </summary>
        public const int ListParametrici = 15;
        /// <summary>
        /// Ottiene il nome della configurazione
        /// </summary>
        /// <returns>RegimeProvvigioniMG</returns>
        public static string GetName()
        {
            // The returned name is the storage key and must stay stable even if the class is
            // renamed.
            return "RegimeProvvigioniMG";
        }
        /// <summary>
        /// Ottiene il default value della configurazione
        /// </summary>
        /// <returns>0</returns>
        public static int? GetDefault()
        {
            // Zero equals NoCalcoloProvvigioni. Values 11 and 12 are unused, so the codes jump
            // from 10 to 13; checks by range must take this gap into account, and new regimes need
            // a value that is not already taken.
            return 0;
        }
    }
}
