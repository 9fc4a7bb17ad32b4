/*
 * String identifiers of application functions, held as compile-time constants. The first group
 * uses four-digit codes from 5001 upward; the second mixes Legacy-suffixed entries with other
 * functions that have shorter or lower codes. Being const, each value is copied into calling
 * assemblies when they are built, so changing one also means rebuilding those callers.
 */
namespace SolraDex.AlyCE.UI.Shared
{
    /// <summary>
    /// Classe che contiene gli identificativi alfanumerici delle funzioni Alyante.
    /// </summary>
    public static class IdVociTS
    {
        /// <summary>
        /// The values are strings, not numbers: "5001" and "05001" would be different identifiers.
        /// Source order is not numeric order either: 5042 comes before 5010.
        /// </summary>
        public const string CodiciIva = "5001";
        public const string AnagraficaGenerale = "5003";
        public const string Sedi = "5005";
        public const string Lookup = "5009";
        public const string LookupCliFor = "5042";
        public const string LookupFilter = "5010";
        public const string AgentiMultipli = "5012";
        public const string StatiStoricoGridForm = "5041";
        public const string QueryBuilder = "5013";
        public const string MetadataViewerNEXT = "5045";
        public const string EditPathServerDialog = "5046";
        public const string TestFormContainer = "5014";
        public const string TestCliForNextLayout = "5015";
        public const string TestEnhQueryForm = "5016";
        public const string EnhQueryEditLayout = "5021";

        // N.B. Gli identificativi delle funzioni sono univoci.
        public const string CodiciIvaLegacy = "3";
        public const string ProgressiviNumerazioniAziendaLegacy = "35";
        public const string ProgrIscrizioniLegacy = "37";
        public const string ContabilitaLegacy = "72";
        public const string EserciziLegacy = "73";
        public const string ProgrSezioniLegacy = "74";
        public const string ProgrDateLegacy = "75";
        public const string ProgrIntermediariLegacy = "76";
        public const string ProgrPortafoglioLegacy = "78";
        /// <summary>
        /// The entries from here on have no Legacy suffix but share the same set of codes as the
        /// ones above.
        /// </summary>
        public const string SubcodiciArticoliMagazzino = "217";
        public const string DescrizioniArticolo = "237";
        public const string GestioneQualifiche = "487";
        public const string GestioneReparti = "480";
        public const string PersonalizzazioneAnalitica = "689";
        public const string Opzione = "1027";
        public const string AnagraficaGeneraleLegacy = "1129";
        public const string GestioneCostiRisorse = "1233";
        public const string EstensioneLegacy = "1612";
        public const string ParametrizzazioneSede = "1956";
        public const string PersonalizzazionePianoDeiConti = "1961";
        public const string GestioneCollegataRange = "2018";
        public const string ConfiguratoreCommerciale = "2148";
        public const string AssegnazioneTurni = "2246";
        /// <summary>
        /// This code is out of numeric order, so when adding an identifier, check the whole class
        /// for its value rather than only the last entry.
        /// </summary>
        public const string PrioritaListiniCampagneCliFor = "1727";
    }
}
