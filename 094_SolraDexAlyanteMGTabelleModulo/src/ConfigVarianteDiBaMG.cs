namespace SolraDex.Alyante.MG_TabelleModulo
{
    /// <summary>
    /// Configurazione di SpB/Incasso Config_Variante_DiBaMG
    /// </summary>
    public class ConfigVarianteDiBaMG
    {
        /// <summary>
        /// Nessuna attribuzione
        /// </summary>
        public const int NessunaAttribuzione = 0;
        /// <summary>
        /// Subvariante del padre se non presente sul legame
        /// </summary>
        public const int SubvariantePadreSeNonPresenteSuLegame = 1;
        /// <summary>
        /// Subvariante in ogni caso
        /// </summary>
        public const int SubvariantePadreSempre = 2;
        /// <summary>
        /// Ottiene il nome della configurazione
        /// </summary>
        /// <returns>ConfigVarianteDiBaMG</returns>
        public static string GetName()
        {
            // The returned name is the storage key and must stay stable even if the class is
            // renamed.
            return "ConfigVarianteDiBaMG";
        }
        /// <summary>
        /// Ottiene il default value della configurazione
        /// </summary>
        /// <returns>0</returns>
        public static int? GetDefault()
        {
            // Zero equals NessunaAttribuzione, so by default no subvariant is assigned from the
            // parent.
            return 0;
        }
    }
}
