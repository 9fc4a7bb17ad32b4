/*
 * Holds one record whose fields match the column names listed in DatabaseInformations, keyed by
 * the pair CodDocumMg36 and DittaCg18. Nested classes supply the column names, the property names
 * and a typed key. Each property setter compares the new value with its backing field and, only
 * when they differ, raises OnPropertyChanging, stores the value and raises OnPropertyChanged,
 * using the name held in Informations. Assigning the Anagrafica relation copies CodDocumMg36 and
 * IndStaperMg36 from the related object, or resets them when the relation is cleared. Equals,
 * GetHashCode and == are built on the two key properties, a hook in the base class and an optional
 * ICanExtendEntityEquals implementation.
 */
using System;
using System.ComponentModel;
using System.ComponentModel.DataAnnotations;
using System.Runtime.Serialization;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Validations;
using SolraDex.Alyante.MG_Documenti.Contracts;

namespace SolraDex.Alyante.MG_Documenti
{

    /// <summary>
    /// Codebase for the entity: AnagraficaDocumentoDittaMG
    /// </summary>
    [DataContract(IsReference = true)]
    [MetadataType(typeof(AnagraficaDocumentoDittaMG_Validations))]
    public class AnagraficaDocumentoDittaMG : BaseEntity, IEntityWithTypedKey<AnagraficaDocumentoDittaMG.AnagraficaDocumentoDittaMGKey>, IAnagraficaDocumentoDittaMG
    {
        #region Static ctor
        /// <summary>
        /// Runs once, before the type is first used, and registers a description provider so that
        /// TypeDescriptor reports the attributes declared on AnagraficaDocumentoDittaMG_Validations
        /// as if they were on this class. Plain TypeDescriptor queries do not follow the
        /// MetadataType attribute on their own, so without this call code that reads property
        /// attributes through TypeDescriptor would not see the metadata class's attributes.
        /// </summary>
        static AnagraficaDocumentoDittaMG()
        {
            // AddProviderTransparent attaches the provider to this one type, so other types keep
            // their usual descriptors.
            TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(AnagraficaDocumentoDittaMG), typeof(AnagraficaDocumentoDittaMG_Validations)), typeof(AnagraficaDocumentoDittaMG));
        }

        #endregion


        #region Constructors

        /// <summary>
        /// Default class constructor for AnagraficaDocumentoDittaMG
        /// </summary>
        public AnagraficaDocumentoDittaMG()
        {
            // Writes the backing field directly instead of going through the private setter, so no
            // change notification fires while the object is being built. Zero is also the value
            // the Anagrafica setter writes back when the relation is cleared, so a new instance
            // and a cleared one agree.
            _indStaperMg36 = 0;
        }

        #endregion
		
        #region Database Informations

        /// <summary>
        /// Class for storing database informations on this entity/DalView
        /// </summary>
        public static class DatabaseInformations
        {
            /// <summary>
            /// Table name. Every other constant here holds a column name with the same MG3G_
            /// prefix, and each one matches the alias quoted in the summary of the property with
            /// the same name.
            /// </summary>
            public const string TableName = "MG3G_DOCDITTA";
            /// <summary>
            /// Constant names in this class follow the property names exactly, so a column can be
            /// looked up from a property name without a separate mapping table.
            /// </summary>
            public const string CausalecoinCi03 = "MG3G_CAUSALECOIN_CI03";
            public const string CausalecoincogeCi03 = "MG3G_CAUSALECOINCOGE_CI03";
            public const string Causcont = "MG3G_CAUSCONT";
            public const string Causcontest = "MG3G_CAUSCONTEST";
            public const string Causcontintra = "MG3G_CAUSCONTINTRA";
            public const string Causcontintranocoge = "MG3G_CAUSCONTINTRANOCOGE";
            public const string Causcontritac = "MG3G_CAUSCONTRITAC";
            public const string Causcontrsm = "MG3G_CAUSCONTRSM";
            public const string Causmag = "MG3G_CAUSMAG";
            public const string Causmagcol = "MG3G_CAUSMAGCOL";
            public const string Clsperspivot = "MG3G_CLSPERSPIVOT";
            public const string CodBloccoMg3k = "MG3G_CODBLOCCO_MG3K";
            public const string CodCaustraspMg13 = "MG3G_CODCAUSTRASP_MG13";
            public const string CodConfschetra = "MG3G_CODCONFSCHETRA";
            public const string CodDocumMg36 = "MG3G_CODDOCUM_MG36";
            public const string CodPagCg62 = "MG3G_CODPAG_CG62";
            public const string CodRischiodocMg2a = "MG3G_CODRISCHIODOC_MG2A";
            public const string Corpofaxmail = "MG3G_CORPOFAXMAIL";
            public const string DepdefaultMg58 = "MG3G_DEPDEFAULT_MG58";
            public const string DittaCg18 = "MG3G_DITTA_CG18";
            public const string DocimpkitMg36 = "MG3G_DOCIMPKIT_MG36";
            public const string Esclst1Mg82 = "MG3G_ESCLST1_MG82";
            public const string Esclst2Mg82 = "MG3G_ESCLST2_MG82";
            public const string Esclst3Mg82 = "MG3G_ESCLST3_MG82";
            public const string Esclst4Mg82 = "MG3G_ESCLST4_MG82";
            public const string FlgAcqggmrp = "MG3G_FLGACQGGMRP";
            public const string FlgAggprezzo = "MG3G_FLGAGGPREZZO";
            public const string FlgApautoimp = "MG3G_FLGAPAUTOIMP";
            public const string FlgApautosto = "MG3G_FLGAPAUTOSTO";
            public const string FlgArt62 = "MG3G_FLGART62";
            public const string FlgArt62mono = "MG3G_FLGART62MONO";
            public const string FlgBloccato = "MG3G_FLGBLOCCATO";
            public const string FlgDavistare = "MG3G_FLGDAVISTARE";
            public const string FlgEsclricpst = "MG3G_FLGESCLRICPST";
            public const string FlgExpattivo = "MG3G_FLGEXPATTIVO";
            public const string FlgExpnonabil = "MG3G_FLGEXPNONABIL";
            public const string FlgExpval = "MG3G_FLGEXPVAL";
            public const string FlgFattb2b = "MG3G_FLGFATTB2B";
            public const string FlgFattpa = "MG3G_FLGFATTPA";
            public const string FlgGesblocchi = "MG3G_FLGGESBLOCCHI";
            public const string FlgImpkit = "MG3G_FLGIMPKIT";
            public const string FlgLogoemail = "MG3G_FLGLOGOEMAIL";
            public const string FlgLogoexppdf = "MG3G_FLGLOGOEXPPDF";
            public const string FlgLogofax = "MG3G_FLGLOGOFAX";
            public const string FlgLogostampa = "MG3G_FLGLOGOSTAMPA";
            public const string FlgLtacqanag = "MG3G_FLGLTACQANAG";
            public const string FlgLtprodanag = "MG3G_FLGLTPRODANAG";
            public const string FlgLtprodciclo = "MG3G_FLGLTPRODCICLO";
            public const string FlgMonitor = "MG3G_FLGMONITOR";
            public const string FlgProdggmrp = "MG3G_FLGPRODGGMRP";
            public const string FlgSchetra = "MG3G_FLGSCHETRA";
            public const string FlgSt1 = "MG3G_FLGST1";
            public const string FlgSt2 = "MG3G_FLGST2";
            public const string FlgSt3 = "MG3G_FLGST3";
            public const string FlgSt4 = "MG3G_FLGST4";
            public const string Fungencodcontr = "MG3G_FUNGENCODCONTR";
            public const string IdcvenLp09 = "MG3G_IDCVEN_LP09";
            public const string IdestLp09 = "MG3G_IDEST_LP09";
            public const string IdintLp09 = "MG3G_IDINT_LP09";
            public const string IdintmacLp09 = "MG3G_IDINTMAC_LP09";
            public const string IdLp09 = "MG3G_ID_LP09";
            public const string IdmediaCg99 = "MG3G_IDMEDIA_CG99";
            public const string IdstipoCo5h = "MG3G_IDSTIPO_CO5H";
            public const string IndAggclifor = "MG3G_INDAGGCLIFOR";
            public const string IndArrl96 = "MG3G_INDARRL96";
            public const string IndAttrest = "MG3G_INDATTREST";
            public const string IndBanco = "MG3G_INDBANCO";
            public const string IndBloartsuc = "MG3G_INDBLOARTSUC";
            public const string IndBlocemisinv = "MG3G_INDBLOCEMISINV";
            public const string IndCalcimp = "MG3G_INDCALCIMP";
            public const string IndCalcolli = "MG3G_INDCALCOLLI";
            public const string IndCalpesotot = "MG3G_INDCALPESOTOT";
            public const string IndCalvolume = "MG3G_INDCALVOLUME";
            public const string IndCaustrasp = "MG3G_INDCAUSTRASP";
            public const string IndCoincoge = "MG3G_INDCOINCOGE";
            public const string IndConsconf = "MG3G_INDCONSCONF";
            public const string IndContrfido = "MG3G_INDCONTRFIDO";
            public const string IndContrgiac = "MG3G_INDCONTRGIAC";
            public const string IndCostostest = "MG3G_INDCOSTOSTEST";
            public const string IndCostostint = "MG3G_INDCOSTOSTINT";
            public const string IndCosvend = "MG3G_INDCOSVEND";
            public const string IndDaconsolid = "MG3G_INDDACONSOLID";
            public const string IndDataconsint = "MG3G_INDDATACONSINT";
            public const string IndDataprezzo = "MG3G_INDDATAPREZZO";
            public const string IndDefpie = "MG3G_INDDEFPIE";
            public const string IndDescont = "MG3G_INDDESCONT";
            public const string IndEsclst = "MG3G_INDESCLST";
            public const string IndEspcamb = "MG3G_INDESPCAMB";
            public const string IndEspldist = "MG3G_INDESPLDIST";
            public const string IndEstdescart = "MG3G_INDESTDESCART";
            public const string IndEvasval = "MG3G_INDEVASVAL";
            public const string IndExpformat = "MG3G_INDEXPFORMAT";
            public const string IndExpmode = "MG3G_INDEXPMODE";
            public const string IndExpopzioni = "MG3G_INDEXPOPZIONI";
            public const string IndExport = "MG3G_INDEXPORT";
            public const string IndFaxmailcorpo = "MG3G_INDFAXMAILCORPO";
            public const string IndFaxmailogg = "MG3G_INDFAXMAILOGG";
            public const string IndGencodcontr = "MG3G_INDGENCODCONTR";
            public const string IndGescomp = "MG3G_INDGESCOMP";
            public const string IndGesdataora = "MG3G_INDGESDATAORA";
            public const string IndGrigliavarianti = "MG3G_INDGRIGLIAVARIANTI";
            public const string IndIncl3k = "MG3G_INDINCL3K";
            public const string IndInclivaag = "MG3G_INDINCLIVAAG";
            public const string IndInclivand = "MG3G_INDINCLIVAND";
            public const string IndInclivapr = "MG3G_INDINCLIVAPR";
            public const string IndLetmem = "MG3G_INDLETMEM";
            public const string IndLisfisso = "MG3G_INDLISFISSO";
            public const string IndListparest = "MG3G_INDLISTPAREST";
            public const string IndListparint = "MG3G_INDLISTPARINT";
            public const string IndListparintmac = "MG3G_INDLISTPARINTMAC";
            public const string IndLisvenacq = "MG3G_INDLISVENACQ";
            public const string IndMemacc = "MG3G_INDMEMACC";
            public const string IndMemprogproge = "MG3G_INDMEMPROGPROGE";
            public const string IndModalitablm = "MG3G_INDMODALITABLM";
            public const string IndModregcoin = "MG3G_INDMODREGCOIN";
            public const string IndMovubicaz = "MG3G_INDMOVUBICAZ";
            public const string IndNumcop = "MG3G_INDNUMCOP";
            public const string IndPreordcl = "MG3G_INDPREORDCL";
            public const string IndPreordfo = "MG3G_INDPREORDFO";
            public const string IndQuafor = "MG3G_INDQUAFOR";
            public const string IndRegacc = "MG3G_INDREGACC";
            public const string IndRegattrest = "MG3G_INDREGATTREST";
            public const string IndRegcashf = "MG3G_INDREGCASHF";
            public const string IndRegcesp = "MG3G_INDREGCESP";
            public const string IndRegcodpag = "MG3G_INDREGCODPAG";
            public const string IndRegcoin = "MG3G_INDREGCOIN";
            public const string IndRegcon = "MG3G_INDREGCON";
            public const string IndRegec = "MG3G_INDREGEC";
            public const string IndRegintra = "MG3G_INDREGINTRA";
            public const string IndRegmagaz = "MG3G_INDREGMAGAZ";
            public const string IndRegport = "MG3G_INDREGPORT";
            public const string IndRegprov = "MG3G_INDREGPROV";
            public const string IndRegritac = "MG3G_INDREGRITAC";
            public const string IndRiordcorpo = "MG3G_INDRIORDCORPO";
            public const string IndSt1 = "MG3G_INDST1";
            public const string IndSt2 = "MG3G_INDST2";
            /// <summary>
            /// This column backs IndStaperMg36, which is internal with a private setter, so it is
            /// the one column here whose property outside code can read inside the assembly but
            /// cannot write.
            /// </summary>
            public const string IndStaperMg36 = "MG3G_INDSTAPER_MG36";
            public const string IndStscontr = "MG3G_INDSTSCONTR";
            public const string IndTabpriorest = "MG3G_INDTABPRIOREST";
            public const string IndTabpriorint = "MG3G_INDTABPRIORINT";
            public const string IndTabpriorintmac = "MG3G_INDTABPRIORINTMAC";
            public const string IndTestprez = "MG3G_INDTESTPREZ";
            public const string IndTipoassacc = "MG3G_INDTIPOASSACC";
            public const string IndTipoespl = "MG3G_INDTIPOESPL";
            public const string IndTipomovcoge = "MG3G_INDTIPOMOVCOGE";
            public const string IndTipoopintra = "MG3G_INDTIPOOPINTRA";
            public const string IndValfasi = "MG3G_INDVALFASI";
            public const string IndValorizdiba = "MG3G_INDVALORIZDIBA";
            public const string IndVisnoteart = "MG3G_INDVISNOTEART";
            public const string IndVisnotecli = "MG3G_INDVISNOTECLI";
            public const string ModtrasfstMg3n = "MG3G_MODTRASFST_MG3N";
            public const string Numintbanco = "MG3G_NUMINTBANCO";
            public const string Numlistcosvend = "MG3G_NUMLISTCOSVEND";
            public const string Numlistdiba = "MG3G_NUMLISTDIBA";
            public const string Numlisvenacq = "MG3G_NUMLISVENACQ";
            public const string Oggettofaxmail = "MG3G_OGGETTOFAXMAIL";
            public const string Pathexport = "MG3G_PATHEXPORT";
            public const string Sezdefault = "MG3G_SEZDEFAULT";
            public const string Simulazblm = "MG3G_SIMULAZBLM";
            public const string Stindlogo = "MG3G_STINDLOGO";
            public const string Stindprsc = "MG3G_STINDPRSC";
            public const string Stintesdit = "MG3G_STINTESDIT";
            public const string Stlogoes = "MG3G_STLOGOES";
            public const string Stlogoit = "MG3G_STLOGOIT";
            public const string Stnumcopest = "MG3G_STNUMCOPEST";
            public const string Stnumcopita = "MG3G_STNUMCOPITA";
            public const string Stnumlogo = "MG3G_STNUMLOGO";
            public const string Stnumlogoest = "MG3G_STNUMLOGOEST";
            public const string Stpgmest = "MG3G_STPGMEST";
            public const string Stpgmita = "MG3G_STPGMITA";
            public const string Templexport = "MG3G_TEMPLEXPORT";
            /// <summary>
            /// The last column constant; Anagrafica has no column entry because it is an object
            /// relation and not a stored value.
            /// </summary>
            public const string TipocontCo01 = "MG3G_TIPOCONT_CO01";
        }	

        #endregion
		
        #region Property names

        /// <summary>
        /// Definition of properties' name in AnagraficaDocumentoDittaMG
        /// </summary>
        public static class Informations
        {

            #region EntityName & EntitySetName

            /// <summary>
            /// EntityName is the class name as a string, and EntitySetName is that string with Set
            /// appended.
            /// </summary>
            public const string EntityName = "AnagraficaDocumentoDittaMG";
            public const string EntitySetName = "AnagraficaDocumentoDittaMGSet";

            #endregion
			
            #region Properties

            /// <summary>
            /// Each constant equals the name of the property it is named after. The setters pass
            /// these strings to OnPropertyChanging and OnPropertyChanged, so a property renamed
            /// without its constant would raise notifications under the old name.
            /// </summary>
            public const string CausalecoinCi03 = "CausalecoinCi03";
            public const string CausalecoincogeCi03 = "CausalecoincogeCi03";
            public const string Causcont = "Causcont";
            public const string Causcontest = "Causcontest";
            public const string Causcontintra = "Causcontintra";
            public const string Causcontintranocoge = "Causcontintranocoge";
            public const string Causcontritac = "Causcontritac";
            public const string Causcontrsm = "Causcontrsm";
            public const string Causmag = "Causmag";
            public const string Causmagcol = "Causmagcol";
            public const string Clsperspivot = "Clsperspivot";
            public const string CodBloccoMg3k = "CodBloccoMg3k";
            public const string CodCaustraspMg13 = "CodCaustraspMg13";
            public const string CodConfschetra = "CodConfschetra";
            public const string CodDocumMg36 = "CodDocumMg36";
            public const string CodPagCg62 = "CodPagCg62";
            public const string CodRischiodocMg2a = "CodRischiodocMg2a";
            public const string Corpofaxmail = "Corpofaxmail";
            public const string DepdefaultMg58 = "DepdefaultMg58";
            public const string DittaCg18 = "DittaCg18";
            public const string DocimpkitMg36 = "DocimpkitMg36";
            public const string Esclst1Mg82 = "Esclst1Mg82";
            public const string Esclst2Mg82 = "Esclst2Mg82";
            public const string Esclst3Mg82 = "Esclst3Mg82";
            public const string Esclst4Mg82 = "Esclst4Mg82";
            public const string FlgAcqggmrp = "FlgAcqggmrp";
            public const string FlgAggprezzo = "FlgAggprezzo";
            public const string FlgApautoimp = "FlgApautoimp";
            public const string FlgApautosto = "FlgApautosto";
            public const string FlgArt62 = "FlgArt62";
            public const string FlgArt62mono = "FlgArt62mono";
            public const string FlgBloccato = "FlgBloccato";
            public const string FlgDavistare = "FlgDavistare";
            public const string FlgEsclricpst = "FlgEsclricpst";
            public const string FlgExpattivo = "FlgExpattivo";
            public const string FlgExpnonabil = "FlgExpnonabil";
            public const string FlgExpval = "FlgExpval";
            public const string FlgFattb2b = "FlgFattb2b";
            public const string FlgFattpa = "FlgFattpa";
            public const string FlgGesblocchi = "FlgGesblocchi";
            public const string FlgImpkit = "FlgImpkit";
            public const string FlgLogoemail = "FlgLogoemail";
            public const string FlgLogoexppdf = "FlgLogoexppdf";
            public const string FlgLogofax = "FlgLogofax";
            public const string FlgLogostampa = "FlgLogostampa";
            public const string FlgLtacqanag = "FlgLtacqanag";
            public const string FlgLtprodanag = "FlgLtprodanag";
            public const string FlgLtprodciclo = "FlgLtprodciclo";
            public const string FlgMonitor = "FlgMonitor";
            public const string FlgProdggmrp = "FlgProdggmrp";
            public const string FlgSchetra = "FlgSchetra";
            public const string FlgSt1 = "FlgSt1";
            public const string FlgSt2 = "FlgSt2";
            public const string FlgSt3 = "FlgSt3";
            public const string FlgSt4 = "FlgSt4";
            public const string Fungencodcontr = "Fungencodcontr";
            public const string IdcvenLp09 = "IdcvenLp09";
            public const string IdestLp09 = "IdestLp09";
            public const string IdintLp09 = "IdintLp09";
            public const string IdintmacLp09 = "IdintmacLp09";
            public const string IdLp09 = "IdLp09";
            public const string IdmediaCg99 = "IdmediaCg99";
            public const string IdstipoCo5h = "IdstipoCo5h";
            public const string IndAggclifor = "IndAggclifor";
            public const string IndArrl96 = "IndArrl96";
            public const string IndAttrest = "IndAttrest";
            public const string IndBanco = "IndBanco";
            public const string IndBloartsuc = "IndBloartsuc";
            public const string IndBlocemisinv = "IndBlocemisinv";
            public const string IndCalcimp = "IndCalcimp";
            public const string IndCalcolli = "IndCalcolli";
            public const string IndCalpesotot = "IndCalpesotot";
            public const string IndCalvolume = "IndCalvolume";
            public const string IndCaustrasp = "IndCaustrasp";
            public const string IndCoincoge = "IndCoincoge";
            public const string IndConsconf = "IndConsconf";
            public const string IndContrfido = "IndContrfido";
            public const string IndContrgiac = "IndContrgiac";
            public const string IndCostostest = "IndCostostest";
            public const string IndCostostint = "IndCostostint";
            public const string IndCosvend = "IndCosvend";
            public const string IndDaconsolid = "IndDaconsolid";
            public const string IndDataconsint = "IndDataconsint";
            public const string IndDataprezzo = "IndDataprezzo";
            public const string IndDefpie = "IndDefpie";
            public const string IndDescont = "IndDescont";
            public const string IndEsclst = "IndEsclst";
            public const string IndEspcamb = "IndEspcamb";
            public const string IndEspldist = "IndEspldist";
            public const string IndEstdescart = "IndEstdescart";
            public const string IndEvasval = "IndEvasval";
            public const string IndExpformat = "IndExpformat";
            public const string IndExpmode = "IndExpmode";
            public const string IndExpopzioni = "IndExpopzioni";
            public const string IndExport = "IndExport";
            public const string IndFaxmailcorpo = "IndFaxmailcorpo";
            public const string IndFaxmailogg = "IndFaxmailogg";
            public const string IndGencodcontr = "IndGencodcontr";
            public const string IndGescomp = "IndGescomp";
            public const string IndGesdataora = "IndGesdataora";
            public const string IndGrigliavarianti = "IndGrigliavarianti";
            public const string IndIncl3k = "IndIncl3k";
            public const string IndInclivaag = "IndInclivaag";
            public const string IndInclivand = "IndInclivand";
            public const string IndInclivapr = "IndInclivapr";
            public const string IndLetmem = "IndLetmem";
            public const string IndLisfisso = "IndLisfisso";
            public const string IndListparest = "IndListparest";
            public const string IndListparint = "IndListparint";
            public const string IndListparintmac = "IndListparintmac";
            public const string IndLisvenacq = "IndLisvenacq";
            public const string IndMemacc = "IndMemacc";
            public const string IndMemprogproge = "IndMemprogproge";
            public const string IndModalitablm = "IndModalitablm";
            public const string IndModregcoin = "IndModregcoin";
            public const string IndMovubicaz = "IndMovubicaz";
            public const string IndNumcop = "IndNumcop";
            public const string IndPreordcl = "IndPreordcl";
            public const string IndPreordfo = "IndPreordfo";
            public const string IndQuafor = "IndQuafor";
            public const string IndRegacc = "IndRegacc";
            public const string IndRegattrest = "IndRegattrest";
            public const string IndRegcashf = "IndRegcashf";
            public const string IndRegcesp = "IndRegcesp";
            public const string IndRegcodpag = "IndRegcodpag";
            public const string IndRegcoin = "IndRegcoin";
            public const string IndRegcon = "IndRegcon";
            public const string IndRegec = "IndRegec";
            public const string IndRegintra = "IndRegintra";
            public const string IndRegmagaz = "IndRegmagaz";
            public const string IndRegport = "IndRegport";
            public const string IndRegprov = "IndRegprov";
            public const string IndRegritac = "IndRegritac";
            public const string IndRiordcorpo = "IndRiordcorpo";
            public const string IndSt1 = "IndSt1";
            public const string IndSt2 = "IndSt2";
            public const string IndStaperMg36 = "IndStaperMg36";
            public const string IndStscontr = "IndStscontr";
            public const string IndTabpriorest = "IndTabpriorest";
            public const string IndTabpriorint = "IndTabpriorint";
            public const string IndTabpriorintmac = "IndTabpriorintmac";
            public const string IndTestprez = "IndTestprez";
            public const string IndTipoassacc = "IndTipoassacc";
            public const string IndTipoespl = "IndTipoespl";
            public const string IndTipomovcoge = "IndTipomovcoge";
            public const string IndTipoopintra = "IndTipoopintra";
            public const string IndValfasi = "IndValfasi";
            public const string IndValorizdiba = "IndValorizdiba";
            public const string IndVisnoteart = "IndVisnoteart";
            public const string IndVisnotecli = "IndVisnotecli";
            public const string ModtrasfstMg3n = "ModtrasfstMg3n";
            public const string Numintbanco = "Numintbanco";
            public const string Numlistcosvend = "Numlistcosvend";
            public const string Numlistdiba = "Numlistdiba";
            public const string Numlisvenacq = "Numlisvenacq";
            public const string Oggettofaxmail = "Oggettofaxmail";
            public const string Pathexport = "Pathexport";
            public const string Sezdefault = "Sezdefault";
            public const string Simulazblm = "Simulazblm";
            public const string Stindlogo = "Stindlogo";
            public const string Stindprsc = "Stindprsc";
            public const string Stintesdit = "Stintesdit";
            public const string Stlogoes = "Stlogoes";
            public const string Stlogoit = "Stlogoit";
            public const string Stnumcopest = "Stnumcopest";
            public const string Stnumcopita = "Stnumcopita";
            public const string Stnumlogo = "Stnumlogo";
            public const string Stnumlogoest = "Stnumlogoest";
            public const string Stpgmest = "Stpgmest";
            public const string Stpgmita = "Stpgmita";
            public const string Templexport = "Templexport";
            public const string TipocontCo01 = "TipocontCo01";
            /// <summary>
            /// Names the relation property, not a column. SetExternal_Anagrafica_FromKey passes it
            /// to LoadExternal, and the Anagrafica setter uses it for its notifications.
            /// </summary>
            public const string Anagrafica = "Anagrafica";
			
		    #endregion
			
		    #region Relations
			
		
		    #region DL_AnagraficaDocumentoDittaMG

            /// <summary>
            /// Nested inside Informations and holds a single string: the relation name Anagrafica
            /// wrapped in braces.
            /// </summary>
            public static class DeserializationLeveles
            {
                /// <summary>
                /// Text must stay in step with Informations.Anagrafica; renaming the relation means
                /// changing both strings.
                /// </summary>
                public const string DL_AnagraficaDocumentoDittaMG = "{Anagrafica}";
            }
			
			#endregion

			#endregion
		}
		
		#endregion
		
        #region Properties

        /// <summary>
        /// Backing field for CausalecoinCi03. It is null until something is assigned or
        /// deserialized, and only the setter below writes it.
        /// </summary>
        private string _causalecoinCi03;
		/// <summary>
		/// CausalecoinCi03 (Alias: MG3G_CAUSALECOIN_CI03)
		/// </summary>
        [DataMember]
		[MaxTextLength(4)]
		public string CausalecoinCi03 
		{ 
			// Returns the field as stored, with no defaulting, trimming or lazy loading.
			get
			{
				return _causalecoinCi03;
			}
			// Setter pattern shared by every property in this class: compare the values, notify
			// before, assign, notify after, and skip all three when nothing differs.
			set
			{
				// object.Equals treats two nulls as equal and compares strings ordinally and
				// case-sensitively. Assigning "ab" over "AB" therefore counts as a change,
				// reassigning the same text raises nothing, and null and "" are different values.
				if (!object.Equals(value, _causalecoinCi03))
				{
					// Fires while the field still holds the old value, so a handler that reads the
					// getter here sees the value being replaced.
					OnPropertyChanging(Informations.CausalecoinCi03);
					_causalecoinCi03 = value;
					// Fires after the assignment, when the getter already returns the new value.
					OnPropertyChanged(Informations.CausalecoinCi03);
				}
			}
		}
		
		/// <summary>
		/// String with MaxTextLength(4). The setter neither trims nor checks the length, so
		/// whatever string is assigned is stored as given.
		/// </summary>
		private string _causalecoincogeCi03;
		/// <summary>
		/// CausalecoincogeCi03 (Alias: MG3G_CAUSALECOINCOGE_CI03)
		/// </summary>
        [DataMember]
		[MaxTextLength(4)]
		public string CausalecoincogeCi03 
		{ 
			get
			{
				return _causalecoincogeCi03;
			}
			set
			{
				if (!object.Equals(value, _causalecoincogeCi03))
				{
					OnPropertyChanging(Informations.CausalecoincogeCi03);
					_causalecoincogeCi03 = value;
					OnPropertyChanged(Informations.CausalecoincogeCi03);
				}
			}
		}
		
		/// <summary>
		/// Same string pattern as CausalecoinCi03. Assigning an empty string over null is a real
		/// change and raises both notifications.
		/// </summary>
		private string _causcont;
		/// <summary>
		/// Causcont (Alias: MG3G_CAUSCONT)
		/// </summary>
        [DataMember]
		[MaxTextLength(4)]
		public string Causcont 
		{ 
			get
			{
				return _causcont;
			}
			set
			{
				if (!object.Equals(value, _causcont))
				{
					OnPropertyChanging(Informations.Causcont);
					_causcont = value;
					OnPropertyChanged(Informations.Causcont);
				}
			}
		}
		
		/// <summary>
		/// String field with the same MaxTextLength(4) declaration. Whitespace-only values differ
		/// from null and from each other under the ordinal comparison.
		/// </summary>
		private string _causcontest;
		/// <summary>
		/// Causcontest (Alias: MG3G_CAUSCONTEST)
		/// </summary>
        [DataMember]
		[MaxTextLength(4)]
		public string Causcontest 
		{ 
			get
			{
				return _causcontest;
			}
			set
			{
				if (!object.Equals(value, _causcontest))
				{
					OnPropertyChanging(Informations.Causcontest);
					_causcontest = value;
					OnPropertyChanged(Informations.Causcontest);
				}
			}
		}
		
		/// <summary>
		/// Four-character declared limit like its neighbours; values are stored exactly as given,
		/// including their case.
		/// </summary>
		private string _causcontintra;
		/// <summary>
		/// Causcontintra (Alias: MG3G_CAUSCONTINTRA)
		/// </summary>
        [DataMember]
		[MaxTextLength(4)]
		public string Causcontintra 
		{ 
			get
			{
				return _causcontintra;
			}
			set
			{
				if (!object.Equals(value, _causcontintra))
				{
					OnPropertyChanging(Informations.Causcontintra);
					_causcontintra = value;
					OnPropertyChanged(Informations.Causcontintra);
				}
			}
		}
		
		/// <summary>
		/// String property. The equality guard means that assigning the stored value again, for
		/// example while rebinding a form, raises no notifications.
		/// </summary>
		private string _causcontintranocoge;
		/// <summary>
		/// Causcontintranocoge (Alias: MG3G_CAUSCONTINTRANOCOGE)
		/// </summary>
        [DataMember]
		[MaxTextLength(4)]
		public string Causcontintranocoge 
		{ 
			get
			{
				return _causcontintranocoge;
			}
			set
			{
				if (!object.Equals(value, _causcontintranocoge))
				{
					OnPropertyChanging(Informations.Causcontintranocoge);
					_causcontintranocoge = value;
					OnPropertyChanged(Informations.Causcontintranocoge);
				}
			}
		}
		
		/// <summary>
		/// Same pattern. Because DataMember sits on the property, deserialization goes through this
		/// setter and raises its notifications.
		/// </summary>
		private string _causcontritac;
		/// <summary>
		/// Causcontritac (Alias: MG3G_CAUSCONTRITAC)
		/// </summary>
        [DataMember]
		[MaxTextLength(4)]
		public string Causcontritac 
		{ 
			get
			{
				return _causcontritac;
			}
			set
			{
				if (!object.Equals(value, _causcontritac))
				{
					OnPropertyChanging(Informations.Causcontritac);
					_causcontritac = value;
					OnPropertyChanged(Informations.Causcontritac);
				}
			}
		}
		
		/// <summary>
		/// Last of this run of short string properties. Its null default stays in place until
		/// something writes the property.
		/// </summary>
		private string _causcontrsm;
		/// <summary>
		/// Causcontrsm (Alias: MG3G_CAUSCONTRSM)
		/// </summary>
        [DataMember]
		[MaxTextLength(4)]
		public string Causcontrsm 
		{ 
			get
			{
				return _causcontrsm;
			}
			set
			{
				if (!object.Equals(value, _causcontrsm))
				{
					OnPropertyChanging(Informations.Causcontrsm);
					_causcontrsm = value;
					OnPropertyChanged(Informations.Causcontrsm);
				}
			}
		}
		
		/// <summary>
		/// Nullable decimal. A null decimal? boxes to a null reference, so the setter sees null
		/// over null as no change. Decimal equality ignores scale, so assigning 4.0m over a stored
		/// 4m raises nothing and the stored 4m keeps its scale.
		/// </summary>
		private decimal? _causmag;
		/// <summary>
		/// Causmag (Alias: MG3G_CAUSMAG)
		/// </summary>
        [DataMember]
		[WellFormedNumber(4, 0)]
		public decimal? Causmag 
		{ 
			// Returns null when nothing was ever set; callers must handle HasValue before using
			// the number.
			get
			{
				return _causmag;
			}
			set
			{
				if (!object.Equals(value, _causmag))
				{
					OnPropertyChanging(Informations.Causmag);
					_causmag = value;
					OnPropertyChanged(Informations.Causmag);
				}
			}
		}
		
		/// <summary>
		/// Same nullable-decimal shape as Causmag with WellFormedNumber(4, 0). Going from a number
		/// back to null is a change and raises both notifications.
		/// </summary>
		private decimal? _causmagcol;
		/// <summary>
		/// Causmagcol (Alias: MG3G_CAUSMAGCOL)
		/// </summary>
        [DataMember]
		[WellFormedNumber(4, 0)]
		public decimal? Causmagcol 
		{ 
			get
			{
				return _causmagcol;
			}
			set
			{
				if (!object.Equals(value, _causmagcol))
				{
					OnPropertyChanging(Informations.Causmagcol);
					_causmagcol = value;
					OnPropertyChanged(Informations.Causmagcol);
				}
			}
		}
		
		/// <summary>
		/// String declared with MaxTextLength(100), much wider than the code fields around it. The
		/// setter stores long values without truncating them.
		/// </summary>
		private string _clsperspivot;
		/// <summary>
		/// Clsperspivot (Alias: MG3G_CLSPERSPIVOT)
		/// </summary>
        [DataMember]
		[MaxTextLength(100)]
		public string Clsperspivot 
		{ 
			get
			{
				return _clsperspivot;
			}
			set
			{
				if (!object.Equals(value, _clsperspivot))
				{
					OnPropertyChanging(Informations.Clsperspivot);
					_clsperspivot = value;
					OnPropertyChanged(Informations.Clsperspivot);
				}
			}
		}
		
		/// <summary>
		/// String with MaxTextLength(4). Two strings that differ only in case count as different
		/// here.
		/// </summary>
		private string _codBloccoMg3k;
		/// <summary>
		/// CodBloccoMg3k (Alias: MG3G_CODBLOCCO_MG3K)
		/// </summary>
        [DataMember]
		[MaxTextLength(4)]
		public string CodBloccoMg3k 
		{ 
			get
			{
				return _codBloccoMg3k;
			}
			set
			{
				if (!object.Equals(value, _codBloccoMg3k))
				{
					OnPropertyChanging(Informations.CodBloccoMg3k);
					_codBloccoMg3k = value;
					OnPropertyChanged(Informations.CodBloccoMg3k);
				}
			}
		}
		
		/// <summary>
		/// String with MaxTextLength(3). The comparison is ordinal, so "a1" and "A1" are distinct
		/// values.
		/// </summary>
		private string _codCaustraspMg13;
		/// <summary>
		/// CodCaustraspMg13 (Alias: MG3G_CODCAUSTRASP_MG13)
		/// </summary>
        [DataMember]
		[MaxTextLength(3)]
		public string CodCaustraspMg13 
		{ 
			get
			{
				return _codCaustraspMg13;
			}
			set
			{
				if (!object.Equals(value, _codCaustraspMg13))
				{
					OnPropertyChanging(Informations.CodCaustraspMg13);
					_codCaustraspMg13 = value;
					OnPropertyChanged(Informations.CodCaustraspMg13);
				}
			}
		}
		
		/// <summary>
		/// Nullable decimal with WellFormedNumber(4, 0). Unlike the string code fields nearby, it
		/// holds a number, so callers must convert any text before assigning it.
		/// </summary>
		private decimal? _codConfschetra;
		/// <summary>
		/// CodConfschetra (Alias: MG3G_CODCONFSCHETRA)
		/// </summary>
        [DataMember]
		[WellFormedNumber(4, 0)]
		public decimal? CodConfschetra 
		{ 
			get
			{
				return _codConfschetra;
			}
			set
			{
				if (!object.Equals(value, _codConfschetra))
				{
					OnPropertyChanging(Informations.CodConfschetra);
					_codConfschetra = value;
					OnPropertyChanged(Informations.CodConfschetra);
				}
			}
		}
		
		/// <summary>
		/// First half of the entity key: Equals, GetHashCode and the nested key class all read it,
		/// and the Anagrafica setter overwrites it from the related object's CodDocum value.
		/// Changing it while the entity sits in a hash-based collection changes its hash code, and
		/// lookups in that collection then miss the entity.
		/// </summary>
		private string _codDocumMg36;
		/// <summary>
		/// CodDocumMg36 (Alias: MG3G_CODDOCUM_MG36)
		/// </summary>
        [DataMember]
		[Mandatory]
		[MaxTextLength(14)]
		public string CodDocumMg36 
		{ 
			get
			{
				return _codDocumMg36;
			}
			// Also reached from the Anagrafica setter and from an attached key's setter, so a
			// change can start in either of those places as well as in direct assignment.
			set
			{
				if (!object.Equals(value, _codDocumMg36))
				{
					OnPropertyChanging(Informations.CodDocumMg36);
					_codDocumMg36 = value;
					
					OnPropertyChanged(Informations.CodDocumMg36);
				}
			}
		}
		
		/// <summary>
		/// String with MaxTextLength(6). It is separate from the key and nothing in this class
		/// derives it.
		/// </summary>
		private string _codPagCg62;
		/// <summary>
		/// CodPagCg62 (Alias: MG3G_CODPAG_CG62)
		/// </summary>
        [DataMember]
		[MaxTextLength(6)]
		public string CodPagCg62 
		{ 
			get
			{
				return _codPagCg62;
			}
			set
			{
				if (!object.Equals(value, _codPagCg62))
				{
					OnPropertyChanging(Informations.CodPagCg62);
					_codPagCg62 = value;
					OnPropertyChanged(Informations.CodPagCg62);
				}
			}
		}
		
		/// <summary>
		/// String with MaxTextLength(3); it is stored as given and raises notifications only when
		/// the text really changes.
		/// </summary>
		private string _codRischiodocMg2a;
		/// <summary>
		/// CodRischiodocMg2a (Alias: MG3G_CODRISCHIODOC_MG2A)
		/// </summary>
        [DataMember]
		[MaxTextLength(3)]
		public string CodRischiodocMg2a 
		{ 
			get
			{
				return _codRischiodocMg2a;
			}
			set
			{
				if (!object.Equals(value, _codRischiodocMg2a))
				{
					OnPropertyChanging(Informations.CodRischiodocMg2a);
					_codRischiodocMg2a = value;
					OnPropertyChanged(Informations.CodRischiodocMg2a);
				}
			}
		}
		
		/// <summary>
		/// The widest string here, declared MaxTextLength(2000). Comparing long strings on every
		/// assignment costs time proportional to their length, which only matters for repeated
		/// writes.
		/// </summary>
		private string _corpofaxmail;
		/// <summary>
		/// Corpofaxmail (Alias: MG3G_CORPOFAXMAIL)
		/// </summary>
        [DataMember]
		[MaxTextLength(2000)]
		public string Corpofaxmail 
		{ 
			get
			{
				return _corpofaxmail;
			}
			set
			{
				if (!object.Equals(value, _corpofaxmail))
				{
					OnPropertyChanging(Informations.Corpofaxmail);
					_corpofaxmail = value;
					OnPropertyChanged(Informations.Corpofaxmail);
				}
			}
		}
		
		/// <summary>
		/// String with MaxTextLength(2). An empty string and null are kept apart by the equality
		/// check.
		/// </summary>
		private string _depdefaultMg58;
		/// <summary>
		/// DepdefaultMg58 (Alias: MG3G_DEPDEFAULT_MG58)
		/// </summary>
        [DataMember]
		[MaxTextLength(2)]
		public string DepdefaultMg58 
		{ 
			get
			{
				return _depdefaultMg58;
			}
			set
			{
				if (!object.Equals(value, _depdefaultMg58))
				{
					OnPropertyChanging(Informations.DepdefaultMg58);
					_depdefaultMg58 = value;
					OnPropertyChanged(Informations.DepdefaultMg58);
				}
			}
		}
		
		/// <summary>
		/// Second half of the key, alongside CodDocumMg36. Unlike CodDocumMg36, nothing in this
		/// class derives it from Anagrafica, so callers set it directly or through the key class.
		/// As a non-nullable decimal it starts at 0, and clearing Anagrafica leaves it untouched.
		/// </summary>
		private decimal _dittaCg18;
		/// <summary>
		/// DittaCg18 (Alias: MG3G_DITTA_CG18)
		/// </summary>
        [DataMember]
		[WellFormedNumber(5, 0)]
		[Mandatory]
		public decimal DittaCg18 
		{ 
			get
			{
				return _dittaCg18;
			}
			// Decimal equality ignores scale, so setting 12.00m over a stored 12m changes neither
			// the field nor the hash code, because decimal hashing agrees with decimal equality.
			set
			{
				if (!object.Equals(value, _dittaCg18))
				{
					OnPropertyChanging(Informations.DittaCg18);
					_dittaCg18 = value;
					
					OnPropertyChanged(Informations.DittaCg18);
				}
			}
		}
		
		/// <summary>
		/// String with MaxTextLength(14), the same declared width as the CodDocumMg36 key field. It
		/// is independent of the key and of Anagrafica.
		/// </summary>
		private string _docimpkitMg36;
		/// <summary>
		/// DocimpkitMg36 (Alias: MG3G_DOCIMPKIT_MG36)
		/// </summary>
        [DataMember]
		[MaxTextLength(14)]
		public string DocimpkitMg36 
		{ 
			get
			{
				return _docimpkitMg36;
			}
			set
			{
				if (!object.Equals(value, _docimpkitMg36))
				{
					OnPropertyChanging(Informations.DocimpkitMg36);
					_docimpkitMg36 = value;
					OnPropertyChanged(Informations.DocimpkitMg36);
				}
			}
		}
		
		/// <summary>
		/// First of four two-character strings that share the same shape and differ only in the
		/// digit of their name.
		/// </summary>
		private string _esclst1Mg82;
		/// <summary>
		/// Esclst1Mg82 (Alias: MG3G_ESCLST1_MG82)
		/// </summary>
        [DataMember]
		[MaxTextLength(2)]
		public string Esclst1Mg82 
		{ 
			get
			{
				return _esclst1Mg82;
			}
			set
			{
				if (!object.Equals(value, _esclst1Mg82))
				{
					OnPropertyChanging(Informations.Esclst1Mg82);
					_esclst1Mg82 = value;
					OnPropertyChanged(Informations.Esclst1Mg82);
				}
			}
		}
		
		/// <summary>
		/// Same shape as Esclst1Mg82. Each one raises notifications under its own Informations
		/// name.
		/// </summary>
		private string _esclst2Mg82;
		/// <summary>
		/// Esclst2Mg82 (Alias: MG3G_ESCLST2_MG82)
		/// </summary>
        [DataMember]
		[MaxTextLength(2)]
		public string Esclst2Mg82 
		{ 
			get
			{
				return _esclst2Mg82;
			}
			set
			{
				if (!object.Equals(value, _esclst2Mg82))
				{
					OnPropertyChanging(Informations.Esclst2Mg82);
					_esclst2Mg82 = value;
					OnPropertyChanged(Informations.Esclst2Mg82);
				}
			}
		}
		
		/// <summary>
		/// Third of the four parallel string properties; it has no link in code to the others.
		/// </summary>
		private string _esclst3Mg82;
		/// <summary>
		/// Esclst3Mg82 (Alias: MG3G_ESCLST3_MG82)
		/// </summary>
        [DataMember]
		[MaxTextLength(2)]
		public string Esclst3Mg82 
		{ 
			get
			{
				return _esclst3Mg82;
			}
			set
			{
				if (!object.Equals(value, _esclst3Mg82))
				{
					OnPropertyChanging(Informations.Esclst3Mg82);
					_esclst3Mg82 = value;
					OnPropertyChanged(Informations.Esclst3Mg82);
				}
			}
		}
		
		/// <summary>
		/// Last of the four; like the rest it defaults to null.
		/// </summary>
		private string _esclst4Mg82;
		/// <summary>
		/// Esclst4Mg82 (Alias: MG3G_ESCLST4_MG82)
		/// </summary>
        [DataMember]
		[MaxTextLength(2)]
		public string Esclst4Mg82 
		{ 
			get
			{
				return _esclst4Mg82;
			}
			set
			{
				if (!object.Equals(value, _esclst4Mg82))
				{
					OnPropertyChanging(Informations.Esclst4Mg82);
					_esclst4Mg82 = value;
					OnPropertyChanged(Informations.Esclst4Mg82);
				}
			}
		}
		
		/// <summary>
		/// byte with Mandatory. As a value type it can never be null and starts at 0. Assigning
		/// from an int needs a cast, and (byte)300 on a non-constant int wraps to 44 in an
		/// unchecked context.
		/// </summary>
		private byte _flgAcqggmrp;
		/// <summary>
		/// FlgAcqggmrp (Alias: MG3G_FLGACQGGMRP)
		/// </summary>
        [DataMember]
		[Mandatory]
		public byte FlgAcqggmrp 
		{ 
			// Returns the raw byte; any reading of the value as on or off is left to callers.
			get
			{
				return _flgAcqggmrp;
			}
			set
			{
				if (!object.Equals(value, _flgAcqggmrp))
				{
					OnPropertyChanging(Informations.FlgAcqggmrp);
					_flgAcqggmrp = value;
					
					OnPropertyChanged(Informations.FlgAcqggmrp);
				}
			}
		}
		
		/// <summary>
		/// Unlike the byte flags around it, this one is a decimal with WellFormedNumber(1, 0).
		/// Converting it to byte with an explicit cast truncates: (byte)1.9m gives 1, and
		/// (byte)300m throws OverflowException.
		/// </summary>
		private decimal _flgAggprezzo;
		/// <summary>
		/// FlgAggprezzo (Alias: MG3G_FLGAGGPREZZO)
		/// </summary>
        [DataMember]
		[WellFormedNumber(1, 0)]
		[Mandatory]
		public decimal FlgAggprezzo 
		{ 
			get
			{
				return _flgAggprezzo;
			}
			set
			{
				if (!object.Equals(value, _flgAggprezzo))
				{
					OnPropertyChanging(Informations.FlgAggprezzo);
					_flgAggprezzo = value;
					
					OnPropertyChanged(Informations.FlgAggprezzo);
				}
			}
		}
		
		/// <summary>
		/// byte property with Mandatory. A boxed byte equals only another boxed byte, which is what
		/// the setter's comparison relies on.
		/// </summary>
		private byte _flgApautoimp;
		/// <summary>
		/// FlgApautoimp (Alias: MG3G_FLGAPAUTOIMP)
		/// </summary>
        [DataMember]
		[Mandatory]
		public byte FlgApautoimp 
		{ 
			get
			{
				return _flgApautoimp;
			}
			set
			{
				if (!object.Equals(value, _flgApautoimp))
				{
					OnPropertyChanging(Informations.FlgApautoimp);
					_flgApautoimp = value;
					
					OnPropertyChanged(Informations.FlgApautoimp);
				}
			}
		}
		
		/// <summary>
		/// Same byte pattern; its default of 0 counts as a value, so it never starts out empty.
		/// </summary>
		private byte _flgApautosto;
		/// <summary>
		/// FlgApautosto (Alias: MG3G_FLGAPAUTOSTO)
		/// </summary>
        [DataMember]
		[Mandatory]
		public byte FlgApautosto 
		{ 
			get
			{
				return _flgApautosto;
			}
			set
			{
				if (!object.Equals(value, _flgApautosto))
				{
					OnPropertyChanging(Informations.FlgApautosto);
					_flgApautosto = value;
					
					OnPropertyChanged(Informations.FlgApautosto);
				}
			}
		}
		
		/// <summary>
		/// byte with Mandatory. Writing the current value again raises no notifications.
		/// </summary>
		private byte _flgArt62;
		/// <summary>
		/// FlgArt62 (Alias: MG3G_FLGART62)
		/// </summary>
        [DataMember]
		[Mandatory]
		public byte FlgArt62 
		{ 
			get
			{
				return _flgArt62;
			}
			set
			{
				if (!object.Equals(value, _flgArt62))
				{
					OnPropertyChanging(Informations.FlgArt62);
					_flgArt62 = value;
					
					OnPropertyChanged(Informations.FlgArt62);
				}
			}
		}
		
		/// <summary>
		/// Same byte shape as FlgArt62, stored in its own field with nothing in code linking the
		/// two.
		/// </summary>
		private byte _flgArt62mono;
		/// <summary>
		/// FlgArt62mono (Alias: MG3G_FLGART62MONO)
		/// </summary>
        [DataMember]
		[Mandatory]
		public byte FlgArt62mono 
		{ 
			get
			{
				return _flgArt62mono;
			}
			set
			{
				if (!object.Equals(value, _flgArt62mono))
				{
					OnPropertyChanging(Informations.FlgArt62mono);
					_flgArt62mono = value;
					
					OnPropertyChanged(Informations.FlgArt62mono);
				}
			}
		}
		
		/// <summary>
		/// Decimal with WellFormedNumber(1, 0) and Mandatory. Non-nullable, so it starts at 0m.
		/// </summary>
		private decimal _flgBloccato;
		/// <summary>
		/// FlgBloccato (Alias: MG3G_FLGBLOCCATO)
		/// </summary>
        [DataMember]
		[WellFormedNumber(1, 0)]
		[Mandatory]
		public decimal FlgBloccato 
		{ 
			get
			{
				return _flgBloccato;
			}
			// The setter accepts any decimal, including fractions and negatives; it does not
			// enforce the declared shape.
			set
			{
				if (!object.Equals(value, _flgBloccato))
				{
					OnPropertyChanging(Informations.FlgBloccato);
					_flgBloccato = value;
					
					OnPropertyChanged(Informations.FlgBloccato);
				}
			}
		}
		
		/// <summary>
		/// Same decimal shape as FlgBloccato. 1m and 1.0m compare equal, so switching between them
		/// is not a change.
		/// </summary>
		private decimal _flgDavistare;
		/// <summary>
		/// FlgDavistare (Alias: MG3G_FLGDAVISTARE)
		/// </summary>
        [DataMember]
		[WellFormedNumber(1, 0)]
		[Mandatory]
		public decimal FlgDavistare 
		{ 
			get
			{
				return _flgDavistare;
			}
			set
			{
				if (!object.Equals(value, _flgDavistare))
				{
					OnPropertyChanging(Informations.FlgDavistare);
					_flgDavistare = value;
					
					OnPropertyChanged(Informations.FlgDavistare);
				}
			}
		}
		
		/// <summary>
		/// Decimal with WellFormedNumber(1, 0); it has the same notify-on-change pattern and no
		/// link to other properties.
		/// </summary>
		private decimal _flgEsclricpst;
		/// <summary>
		/// FlgEsclricpst (Alias: MG3G_FLGESCLRICPST)
		/// </summary>
        [DataMember]
		[WellFormedNumber(1, 0)]
		[Mandatory]
		public decimal FlgEsclricpst 
		{ 
			get
			{
				return _flgEsclricpst;
			}
			set
			{
				if (!object.Equals(value, _flgEsclricpst))
				{
					OnPropertyChanging(Informations.FlgEsclricpst);
					_flgEsclricpst = value;
					
					OnPropertyChanged(Informations.FlgEsclricpst);
				}
			}
		}
		
		/// <summary>
		/// byte with Mandatory; zero by default.
		/// </summary>
		private byte _flgExpattivo;
		/// <summary>
		/// FlgExpattivo (Alias: MG3G_FLGEXPATTIVO)
		/// </summary>
        [DataMember]
		[Mandatory]
		public byte FlgExpattivo 
		{ 
			get
			{
				return _flgExpattivo;
			}
			set
			{
				if (!object.Equals(value, _flgExpattivo))
				{
					OnPropertyChanging(Informations.FlgExpattivo);
					_flgExpattivo = value;
					
					OnPropertyChanged(Informations.FlgExpattivo);
				}
			}
		}
		
		/// <summary>
		/// byte property. Callers that hold these values as decimal must convert them, because
		/// there is no implicit conversion from decimal to byte.
		/// </summary>
		private byte _flgExpnonabil;
		/// <summary>
		/// FlgExpnonabil (Alias: MG3G_FLGEXPNONABIL)
		/// </summary>
        [DataMember]
		[Mandatory]
		public byte FlgExpnonabil 
		{ 
			get
			{
				return _flgExpnonabil;
			}
			set
			{
				if (!object.Equals(value, _flgExpnonabil))
				{
					OnPropertyChanging(Informations.FlgExpnonabil);
					_flgExpnonabil = value;
					
					OnPropertyChanged(Informations.FlgExpnonabil);
				}
			}
		}
		
		/// <summary>
		/// Same byte pattern; deserialization writes it through the setter.
		/// </summary>
		private byte _flgExpval;
		/// <summary>
		/// FlgExpval (Alias: MG3G_FLGEXPVAL)
		/// </summary>
        [DataMember]
		[Mandatory]
		public byte FlgExpval 
		{ 
			get
			{
				return _flgExpval;
			}
			set
			{
				if (!object.Equals(value, _flgExpval))
				{
					OnPropertyChanging(Informations.FlgExpval);
					_flgExpval = value;
					
					OnPropertyChanged(Informations.FlgExpval);
				}
			}
		}
		
		/// <summary>
		/// byte with Mandatory, independent of FlgFattpa below.
		/// </summary>
		private byte _flgFattb2b;
		/// <summary>
		/// FlgFattb2b (Alias: MG3G_FLGFATTB2B)
		/// </summary>
        [DataMember]
		[Mandatory]
		public byte FlgFattb2b 
		{ 
			get
			{
				return _flgFattb2b;
			}
			set
			{
				if (!object.Equals(value, _flgFattb2b))
				{
					OnPropertyChanging(Informations.FlgFattb2b);
					_flgFattb2b = value;
					
					OnPropertyChanged(Informations.FlgFattb2b);
				}
			}
		}
		
		/// <summary>
		/// byte with Mandatory, stored on its own with no check against FlgFattb2b.
		/// </summary>
		private byte _flgFattpa;
		/// <summary>
		/// FlgFattpa (Alias: MG3G_FLGFATTPA)
		/// </summary>
        [DataMember]
		[Mandatory]
		public byte FlgFattpa 
		{ 
			get
			{
				return _flgFattpa;
			}
			set
			{
				if (!object.Equals(value, _flgFattpa))
				{
					OnPropertyChanging(Informations.FlgFattpa);
					_flgFattpa = value;
					
					OnPropertyChanged(Informations.FlgFattpa);
				}
			}
		}
		
		/// <summary>
		/// Decimal with WellFormedNumber(1, 0). Callers moving values between this and a byte
		/// property need an explicit conversion.
		/// </summary>
		private decimal _flgGesblocchi;
		/// <summary>
		/// FlgGesblocchi (Alias: MG3G_FLGGESBLOCCHI)
		/// </summary>
        [DataMember]
		[WellFormedNumber(1, 0)]
		[Mandatory]
		public decimal FlgGesblocchi 
		{ 
			get
			{
				return _flgGesblocchi;
			}
			set
			{
				if (!object.Equals(value, _flgGesblocchi))
				{
					OnPropertyChanging(Informations.FlgGesblocchi);
					_flgGesblocchi = value;
					
					OnPropertyChanged(Informations.FlgGesblocchi);
				}
			}
		}
		
		/// <summary>
		/// Decimal with WellFormedNumber(1, 0) and Mandatory. It has no code tie to DocimpkitMg36
		/// despite the similar name.
		/// </summary>
		private decimal _flgImpkit;
		/// <summary>
		/// FlgImpkit (Alias: MG3G_FLGIMPKIT)
		/// </summary>
        [DataMember]
		[WellFormedNumber(1, 0)]
		[Mandatory]
		public decimal FlgImpkit 
		{ 
			get
			{
				return _flgImpkit;
			}
			set
			{
				if (!object.Equals(value, _flgImpkit))
				{
					OnPropertyChanging(Informations.FlgImpkit);
					_flgImpkit = value;
					
					OnPropertyChanged(Informations.FlgImpkit);
				}
			}
		}
		
		/// <summary>
		/// First of four decimal properties with the same WellFormedNumber(1, 0) and Mandatory
		/// declarations.
		/// </summary>
		private decimal _flgLogoemail;
		/// <summary>
		/// FlgLogoemail (Alias: MG3G_FLGLOGOEMAIL)
		/// </summary>
        [DataMember]
		[WellFormedNumber(1, 0)]
		[Mandatory]
		public decimal FlgLogoemail 
		{ 
			get
			{
				return _flgLogoemail;
			}
			set
			{
				if (!object.Equals(value, _flgLogoemail))
				{
					OnPropertyChanging(Informations.FlgLogoemail);
					_flgLogoemail = value;
					
					OnPropertyChanged(Informations.FlgLogoemail);
				}
			}
		}
		
		/// <summary>
		/// Same as FlgLogoemail in shape; each of the four stores and notifies on its own.
		/// </summary>
		private decimal _flgLogoexppdf;
		/// <summary>
		/// FlgLogoexppdf (Alias: MG3G_FLGLOGOEXPPDF)
		/// </summary>
        [DataMember]
		[WellFormedNumber(1, 0)]
		[Mandatory]
		public decimal FlgLogoexppdf 
		{ 
			get
			{
				return _flgLogoexppdf;
			}
			set
			{
				if (!object.Equals(value, _flgLogoexppdf))
				{
					OnPropertyChanging(Informations.FlgLogoexppdf);
					_flgLogoexppdf = value;
					
					OnPropertyChanged(Informations.FlgLogoexppdf);
				}
			}
		}
		
		/// <summary>
		/// Decimal, same pattern; its 0m default applies until something writes it.
		/// </summary>
		private decimal _flgLogofax;
		/// <summary>
		/// FlgLogofax (Alias: MG3G_FLGLOGOFAX)
		/// </summary>
        [DataMember]
		[WellFormedNumber(1, 0)]
		[Mandatory]
		public decimal FlgLogofax 
		{ 
			get
			{
				return _flgLogofax;
			}
			set
			{
				if (!object.Equals(value, _flgLogofax))
				{
					OnPropertyChanging(Informations.FlgLogofax);
					_flgLogofax = value;
					
					OnPropertyChanged(Informations.FlgLogofax);
				}
			}
		}
		
		/// <summary>
		/// Last of the four matching decimal properties.
		/// </summary>
		private decimal _flgLogostampa;
		/// <summary>
		/// FlgLogostampa (Alias: MG3G_FLGLOGOSTAMPA)
		/// </summary>
        [DataMember]
		[WellFormedNumber(1, 0)]
		[Mandatory]
		public decimal FlgLogostampa 
		{ 
			get
			{
				return _flgLogostampa;
			}
			set
			{
				if (!object.Equals(value, _flgLogostampa))
				{
					OnPropertyChanging(Informations.FlgLogostampa);
					_flgLogostampa = value;
					
					OnPropertyChanged(Informations.FlgLogostampa);
				}
			}
		}
		
		/// <summary>
		/// byte with Mandatory; starts at 0.
		/// </summary>
		private byte _flgLtacqanag;
		/// <summary>
		/// FlgLtacqanag (Alias: MG3G_FLGLTACQANAG)
		/// </summary>
        [DataMember]
		[Mandatory]
		public byte FlgLtacqanag 
		{ 
			get
			{
				return _flgLtacqanag;
			}
			set
			{
				if (!object.Equals(value, _flgLtacqanag))
				{
					OnPropertyChanging(Informations.FlgLtacqanag);
					_flgLtacqanag = value;
					
					OnPropertyChanged(Informations.FlgLtacqanag);
				}
			}
		}
		
		/// <summary>
		/// byte property with the same shape as FlgLtacqanag.
		/// </summary>
		private byte _flgLtprodanag;
		/// <summary>
		/// FlgLtprodanag (Alias: MG3G_FLGLTPRODANAG)
		/// </summary>
        [DataMember]
		[Mandatory]
		public byte FlgLtprodanag 
		{ 
			get
			{
				return _flgLtprodanag;
			}
			set
			{
				if (!object.Equals(value, _flgLtprodanag))
				{
					OnPropertyChanging(Informations.FlgLtprodanag);
					_flgLtprodanag = value;
					
					OnPropertyChanged(Informations.FlgLtprodanag);
				}
			}
		}
		
		/// <summary>
		/// byte property; its setter raises notifications only on a real change.
		/// </summary>
		private byte _flgLtprodciclo;
		/// <summary>
		/// FlgLtprodciclo (Alias: MG3G_FLGLTPRODCICLO)
		/// </summary>
        [DataMember]
		[Mandatory]
		public byte FlgLtprodciclo 
		{ 
			get
			{
				return _flgLtprodciclo;
			}
			set
			{
				if (!object.Equals(value, _flgLtprodciclo))
				{
					OnPropertyChanging(Informations.FlgLtprodciclo);
					_flgLtprodciclo = value;
					
					OnPropertyChanged(Informations.FlgLtprodciclo);
				}
			}
		}
		
		/// <summary>
		/// Decimal with WellFormedNumber(1, 0) and Mandatory.
		/// </summary>
		private decimal _flgMonitor;
		/// <summary>
		/// FlgMonitor (Alias: MG3G_FLGMONITOR)
		/// </summary>
        [DataMember]
		[WellFormedNumber(1, 0)]
		[Mandatory]
		public decimal FlgMonitor 
		{ 
			get
			{
				return _flgMonitor;
			}
			set
			{
				if (!object.Equals(value, _flgMonitor))
				{
					OnPropertyChanging(Informations.FlgMonitor);
					_flgMonitor = value;
					
					OnPropertyChanged(Informations.FlgMonitor);
				}
			}
		}
		
		/// <summary>
		/// byte with Mandatory. Although its name parallels FlgAcqggmrp, the two are set
		/// separately.
		/// </summary>
		private byte _flgProdggmrp;
		/// <summary>
		/// FlgProdggmrp (Alias: MG3G_FLGPRODGGMRP)
		/// </summary>
        [DataMember]
		[Mandatory]
		public byte FlgProdggmrp 
		{ 
			get
			{
				return _flgProdggmrp;
			}
			set
			{
				if (!object.Equals(value, _flgProdggmrp))
				{
					OnPropertyChanging(Informations.FlgProdggmrp);
					_flgProdggmrp = value;
					
					OnPropertyChanged(Informations.FlgProdggmrp);
				}
			}
		}
		
		/// <summary>
		/// Decimal with WellFormedNumber(1, 0) and Mandatory; it is independent of CodConfschetra.
		/// </summary>
		private decimal _flgSchetra;
		/// <summary>
		/// FlgSchetra (Alias: MG3G_FLGSCHETRA)
		/// </summary>
        [DataMember]
		[WellFormedNumber(1, 0)]
		[Mandatory]
		public decimal FlgSchetra 
		{ 
			get
			{
				return _flgSchetra;
			}
			set
			{
				if (!object.Equals(value, _flgSchetra))
				{
					OnPropertyChanging(Informations.FlgSchetra);
					_flgSchetra = value;
					
					OnPropertyChanged(Informations.FlgSchetra);
				}
			}
		}
		
		/// <summary>
		/// Nullable decimal without Mandatory, so unlike the non-nullable flags it can stay null
		/// until written.
		/// </summary>
		private decimal? _flgSt1;
		/// <summary>
		/// FlgSt1 (Alias: MG3G_FLGST1)
		/// </summary>
        [DataMember]
		[WellFormedNumber(1, 0)]
		public decimal? FlgSt1 
		{ 
			get
			{
				return _flgSt1;
			}
			set
			{
				if (!object.Equals(value, _flgSt1))
				{
					OnPropertyChanging(Informations.FlgSt1);
					_flgSt1 = value;
					OnPropertyChanged(Informations.FlgSt1);
				}
			}
		}
		
		/// <summary>
		/// Same nullable shape as FlgSt1. Null over null is no change.
		/// </summary>
		private decimal? _flgSt2;
		/// <summary>
		/// FlgSt2 (Alias: MG3G_FLGST2)
		/// </summary>
        [DataMember]
		[WellFormedNumber(1, 0)]
		public decimal? FlgSt2 
		{ 
			get
			{
				return _flgSt2;
			}
			set
			{
				if (!object.Equals(value, _flgSt2))
				{
					OnPropertyChanging(Informations.FlgSt2);
					_flgSt2 = value;
					OnPropertyChanged(Informations.FlgSt2);
				}
			}
		}
		
		/// <summary>
		/// Nullable decimal with WellFormedNumber(1, 0).
		/// </summary>
		private decimal? _flgSt3;
		/// <summary>
		/// FlgSt3 (Alias: MG3G_FLGST3)
		/// </summary>
        [DataMember]
		[WellFormedNumber(1, 0)]
		public decimal? FlgSt3 
		{ 
			get
			{
				return _flgSt3;
			}
			set
			{
				if (!object.Equals(value, _flgSt3))
				{
					OnPropertyChanging(Informations.FlgSt3);
					_flgSt3 = value;
					OnPropertyChanged(Informations.FlgSt3);
				}
			}
		}
		
		/// <summary>
		/// Last of the four nullable decimal properties numbered 1 to 4; none of them reads
		/// another.
		/// </summary>
		private decimal? _flgSt4;
		/// <summary>
		/// FlgSt4 (Alias: MG3G_FLGST4)
		/// </summary>
        [DataMember]
		[WellFormedNumber(1, 0)]
		public decimal? FlgSt4 
		{ 
			get
			{
				return _flgSt4;
			}
			set
			{
				if (!object.Equals(value, _flgSt4))
				{
					OnPropertyChanging(Informations.FlgSt4);
					_flgSt4 = value;
					OnPropertyChanged(Informations.FlgSt4);
				}
			}
		}
		
		/// <summary>
		/// String with MaxTextLength(150); stored exactly as given.
		/// </summary>
		private string _fungencodcontr;
		/// <summary>
		/// Fungencodcontr (Alias: MG3G_FUNGENCODCONTR)
		/// </summary>
        [DataMember]
		[MaxTextLength(150)]
		public string Fungencodcontr 
		{ 
			get
			{
				return _fungencodcontr;
			}
			set
			{
				if (!object.Equals(value, _fungencodcontr))
				{
					OnPropertyChanging(Informations.Fungencodcontr);
					_fungencodcontr = value;
					OnPropertyChanged(Informations.Fungencodcontr);
				}
			}
		}
		
		/// <summary>
		/// Nullable long with DataMember only, with no WellFormedNumber or length declaration, so
		/// any long value or null is accepted.
		/// </summary>
		private long? _idcvenLp09;
		/// <summary>
		/// IdcvenLp09 (Alias: MG3G_IDCVEN_LP09)
		/// </summary>
        [DataMember]
		public long? IdcvenLp09 
		{ 
			get
			{
				return _idcvenLp09;
			}
			set
			{
				if (!object.Equals(value, _idcvenLp09))
				{
					OnPropertyChanging(Informations.IdcvenLp09);
					_idcvenLp09 = value;
					OnPropertyChanged(Informations.IdcvenLp09);
				}
			}
		}
		
		/// <summary>
		/// Nullable long with the same shape as IdcvenLp09. A boxed long compares equal only to a
		/// boxed long of the same value.
		/// </summary>
		private long? _idestLp09;
		/// <summary>
		/// IdestLp09 (Alias: MG3G_IDEST_LP09)
		/// </summary>
        [DataMember]
		public long? IdestLp09 
		{ 
			get
			{
				return _idestLp09;
			}
			set
			{
				if (!object.Equals(value, _idestLp09))
				{
					OnPropertyChanging(Informations.IdestLp09);
					_idestLp09 = value;
					OnPropertyChanged(Informations.IdestLp09);
				}
			}
		}
		
		/// <summary>
		/// Nullable long. Assigning an int widens implicitly, while narrowing back needs a cast.
		/// </summary>
		private long? _idintLp09;
		/// <summary>
		/// IdintLp09 (Alias: MG3G_IDINT_LP09)
		/// </summary>
        [DataMember]
		public long? IdintLp09 
		{ 
			get
			{
				return _idintLp09;
			}
			set
			{
				if (!object.Equals(value, _idintLp09))
				{
					OnPropertyChanging(Informations.IdintLp09);
					_idintLp09 = value;
					OnPropertyChanged(Informations.IdintLp09);
				}
			}
		}
		
		/// <summary>
		/// Nullable long, independent of IdintLp09.
		/// </summary>
		private long? _idintmacLp09;
		/// <summary>
		/// IdintmacLp09 (Alias: MG3G_IDINTMAC_LP09)
		/// </summary>
        [DataMember]
		public long? IdintmacLp09 
		{ 
			get
			{
				return _idintmacLp09;
			}
			set
			{
				if (!object.Equals(value, _idintmacLp09))
				{
					OnPropertyChanging(Informations.IdintmacLp09);
					_idintmacLp09 = value;
					OnPropertyChanged(Informations.IdintmacLp09);
				}
			}
		}
		
		/// <summary>
		/// Nullable long; it defaults to null.
		/// </summary>
		private long? _idLp09;
		/// <summary>
		/// IdLp09 (Alias: MG3G_ID_LP09)
		/// </summary>
        [DataMember]
		public long? IdLp09 
		{ 
			get
			{
				return _idLp09;
			}
			set
			{
				if (!object.Equals(value, _idLp09))
				{
					OnPropertyChanging(Informations.IdLp09);
					_idLp09 = value;
					OnPropertyChanged(Informations.IdLp09);
				}
			}
		}
		
		/// <summary>
		/// Nullable decimal with WellFormedNumber(12, 0). Despite the Id prefix it is a decimal
		/// rather than a long like the Lp09 identifiers.
		/// </summary>
		private decimal? _idmediaCg99;
		/// <summary>
		/// IdmediaCg99 (Alias: MG3G_IDMEDIA_CG99)
		/// </summary>
        [DataMember]
		[WellFormedNumber(12, 0)]
		public decimal? IdmediaCg99 
		{ 
			get
			{
				return _idmediaCg99;
			}
			set
			{
				if (!object.Equals(value, _idmediaCg99))
				{
					OnPropertyChanging(Informations.IdmediaCg99);
					_idmediaCg99 = value;
					OnPropertyChanged(Informations.IdmediaCg99);
				}
			}
		}
		
		/// <summary>
		/// Nullable int with WellFormedNumber(10, 0). Assigning a long? here needs an explicit
		/// cast, which can overflow for values above int.MaxValue.
		/// </summary>
		private int? _idstipoCo5h;
		/// <summary>
		/// IdstipoCo5h (Alias: MG3G_IDSTIPO_CO5H)
		/// </summary>
        [DataMember]
		[WellFormedNumber(10, 0)]
		public int? IdstipoCo5h 
		{ 
			get
			{
				return _idstipoCo5h;
			}
			set
			{
				if (!object.Equals(value, _idstipoCo5h))
				{
					OnPropertyChanging(Informations.IdstipoCo5h);
					_idstipoCo5h = value;
					OnPropertyChanged(Informations.IdstipoCo5h);
				}
			}
		}
		
		/// <summary>
		/// First of many non-nullable decimal properties with WellFormedNumber(2, 0) and Mandatory;
		/// each starts at 0m.
		/// </summary>
		private decimal _indAggclifor;
		/// <summary>
		/// IndAggclifor (Alias: MG3G_INDAGGCLIFOR)
		/// </summary>
        [DataMember]
		[WellFormedNumber(2, 0)]
		[Mandatory]
		public decimal IndAggclifor 
		{ 
			get
			{
				return _indAggclifor;
			}
			set
			{
				if (!object.Equals(value, _indAggclifor))
				{
					OnPropertyChanging(Informations.IndAggclifor);
					_indAggclifor = value;
					
					OnPropertyChanged(Informations.IndAggclifor);
				}
			}
		}
		
		/// <summary>
		/// Same decimal shape as IndAggclifor.
		/// </summary>
		private decimal _indArrl96;
		/// <summary>
		/// IndArrl96 (Alias: MG3G_INDARRL96)
		/// </summary>
        [DataMember]
		[WellFormedNumber(2, 0)]
		[Mandatory]
		public decimal IndArrl96 
		{ 
			get
			{
				return _indArrl96;
			}
			set
			{
				if (!object.Equals(value, _indArrl96))
				{
					OnPropertyChanging(Informations.IndArrl96);
					_indArrl96 = value;
					
					OnPropertyChanged(Informations.IndArrl96);
				}
			}
		}
		
		/// <summary>
		/// A byte among mostly decimal properties with the Ind prefix; moving values between the
		/// two types needs explicit conversion.
		/// </summary>
		private byte _indAttrest;
		/// <summary>
		/// IndAttrest (Alias: MG3G_INDATTREST)
		/// </summary>
        [DataMember]
		[Mandatory]
		public byte IndAttrest 
		{ 
			get
			{
				return _indAttrest;
			}
			set
			{
				if (!object.Equals(value, _indAttrest))
				{
					OnPropertyChanging(Informations.IndAttrest);
					_indAttrest = value;
					
					OnPropertyChanged(Informations.IndAttrest);
				}
			}
		}
		
		/// <summary>
		/// Decimal with WellFormedNumber(2, 0); it has no code relation to Numintbanco, which is a
		/// nullable decimal.
		/// </summary>
		private decimal _indBanco;
		/// <summary>
		/// IndBanco (Alias: MG3G_INDBANCO)
		/// </summary>
        [DataMember]
		[WellFormedNumber(2, 0)]
		[Mandatory]
		public decimal IndBanco 
		{ 
			get
			{
				return _indBanco;
			}
			set
			{
				if (!object.Equals(value, _indBanco))
				{
					OnPropertyChanging(Informations.IndBanco);
					_indBanco = value;
					
					OnPropertyChanged(Informations.IndBanco);
				}
			}
		}
		
		/// <summary>
		/// Decimal with Mandatory; written only through its own setter.
		/// </summary>
		private decimal _indBloartsuc;
		/// <summary>
		/// IndBloartsuc (Alias: MG3G_INDBLOARTSUC)
		/// </summary>
        [DataMember]
		[WellFormedNumber(2, 0)]
		[Mandatory]
		public decimal IndBloartsuc 
		{ 
			get
			{
				return _indBloartsuc;
			}
			set
			{
				if (!object.Equals(value, _indBloartsuc))
				{
					OnPropertyChanging(Informations.IndBloartsuc);
					_indBloartsuc = value;
					
					OnPropertyChanged(Informations.IndBloartsuc);
				}
			}
		}
		
		/// <summary>
		/// Same decimal pattern.
		/// </summary>
		private decimal _indBlocemisinv;
		/// <summary>
		/// IndBlocemisinv (Alias: MG3G_INDBLOCEMISINV)
		/// </summary>
        [DataMember]
		[WellFormedNumber(2, 0)]
		[Mandatory]
		public decimal IndBlocemisinv 
		{ 
			get
			{
				return _indBlocemisinv;
			}
			set
			{
				if (!object.Equals(value, _indBlocemisinv))
				{
					OnPropertyChanging(Informations.IndBlocemisinv);
					_indBlocemisinv = value;
					
					OnPropertyChanged(Informations.IndBlocemisinv);
				}
			}
		}
		
		/// <summary>
		/// Decimal, same declarations; setting 3m over 3.00m raises nothing.
		/// </summary>
		private decimal _indCalcimp;
		/// <summary>
		/// IndCalcimp (Alias: MG3G_INDCALCIMP)
		/// </summary>
        [DataMember]
		[WellFormedNumber(2, 0)]
		[Mandatory]
		public decimal IndCalcimp 
		{ 
			get
			{
				return _indCalcimp;
			}
			set
			{
				if (!object.Equals(value, _indCalcimp))
				{
					OnPropertyChanging(Informations.IndCalcimp);
					_indCalcimp = value;
					
					OnPropertyChanged(Informations.IndCalcimp);
				}
			}
		}
		
		/// <summary>
		/// Decimal with WellFormedNumber(2, 0) and Mandatory.
		/// </summary>
		private decimal _indCalcolli;
		/// <summary>
		/// IndCalcolli (Alias: MG3G_INDCALCOLLI)
		/// </summary>
        [DataMember]
		[WellFormedNumber(2, 0)]
		[Mandatory]
		public decimal IndCalcolli 
		{ 
			get
			{
				return _indCalcolli;
			}
			set
			{
				if (!object.Equals(value, _indCalcolli))
				{
					OnPropertyChanging(Informations.IndCalcolli);
					_indCalcolli = value;
					
					OnPropertyChanged(Informations.IndCalcolli);
				}
			}
		}
		
		/// <summary>
		/// Same decimal pattern as IndCalcolli.
		/// </summary>
		private decimal _indCalpesotot;
		/// <summary>
		/// IndCalpesotot (Alias: MG3G_INDCALPESOTOT)
		/// </summary>
        [DataMember]
		[WellFormedNumber(2, 0)]
		[Mandatory]
		public decimal IndCalpesotot 
		{ 
			get
			{
				return _indCalpesotot;
			}
			set
			{
				if (!object.Equals(value, _indCalpesotot))
				{
					OnPropertyChanging(Informations.IndCalpesotot);
					_indCalpesotot = value;
					
					OnPropertyChanged(Informations.IndCalpesotot);
				}
			}
		}
		
		/// <summary>
		/// Decimal; it is stored independently of IndCalpesotot.
		/// </summary>
		private decimal _indCalvolume;
		/// <summary>
		/// IndCalvolume (Alias: MG3G_INDCALVOLUME)
		/// </summary>
        [DataMember]
		[WellFormedNumber(2, 0)]
		[Mandatory]
		public decimal IndCalvolume 
		{ 
			get
			{
				return _indCalvolume;
			}
			set
			{
				if (!object.Equals(value, _indCalvolume))
				{
					OnPropertyChanging(Informations.IndCalvolume);
					_indCalvolume = value;
					
					OnPropertyChanged(Informations.IndCalvolume);
				}
			}
		}
		
		/// <summary>
		/// Decimal with Mandatory. It has no code link to CodCaustraspMg13.
		/// </summary>
		private decimal _indCaustrasp;
		/// <summary>
		/// IndCaustrasp (Alias: MG3G_INDCAUSTRASP)
		/// </summary>
        [DataMember]
		[WellFormedNumber(2, 0)]
		[Mandatory]
		public decimal IndCaustrasp 
		{ 
			get
			{
				return _indCaustrasp;
			}
			set
			{
				if (!object.Equals(value, _indCaustrasp))
				{
					OnPropertyChanging(Informations.IndCaustrasp);
					_indCaustrasp = value;
					
					OnPropertyChanged(Informations.IndCaustrasp);
				}
			}
		}
		
		/// <summary>
		/// Decimal; it is not tied to CausalecoincogeCi03 in code.
		/// </summary>
		private decimal _indCoincoge;
		/// <summary>
		/// IndCoincoge (Alias: MG3G_INDCOINCOGE)
		/// </summary>
        [DataMember]
		[WellFormedNumber(2, 0)]
		[Mandatory]
		public decimal IndCoincoge 
		{ 
			get
			{
				return _indCoincoge;
			}
			set
			{
				if (!object.Equals(value, _indCoincoge))
				{
					OnPropertyChanging(Informations.IndCoincoge);
					_indCoincoge = value;
					
					OnPropertyChanged(Informations.IndCoincoge);
				}
			}
		}
		
		/// <summary>
		/// Decimal with the same shape.
		/// </summary>
		private decimal _indConsconf;
		/// <summary>
		/// IndConsconf (Alias: MG3G_INDCONSCONF)
		/// </summary>
        [DataMember]
		[WellFormedNumber(2, 0)]
		[Mandatory]
		public decimal IndConsconf 
		{ 
			get
			{
				return _indConsconf;
			}
			set
			{
				if (!object.Equals(value, _indConsconf))
				{
					OnPropertyChanging(Informations.IndConsconf);
					_indConsconf = value;
					
					OnPropertyChanged(Informations.IndConsconf);
				}
			}
		}
		
		/// <summary>
		/// Decimal with WellFormedNumber(2, 0) and Mandatory.
		/// </summary>
		private decimal _indContrfido;
		/// <summary>
		/// IndContrfido (Alias: MG3G_INDCONTRFIDO)
		/// </summary>
        [DataMember]
		[WellFormedNumber(2, 0)]
		[Mandatory]
		public decimal IndContrfido 
		{ 
			get
			{
				return _indContrfido;
			}
			set
			{
				if (!object.Equals(value, _indContrfido))
				{
					OnPropertyChanging(Informations.IndContrfido);
					_indContrfido = value;
					
					OnPropertyChanged(Informations.IndContrfido);
				}
			}
		}
		
		/// <summary>
		/// Same pattern as IndContrfido.
		/// </summary>
		private decimal _indContrgiac;
		/// <summary>
		/// IndContrgiac (Alias: MG3G_INDCONTRGIAC)
		/// </summary>
        [DataMember]
		[WellFormedNumber(2, 0)]
		[Mandatory]
		public decimal IndContrgiac 
		{ 
			get
			{
				return _indContrgiac;
			}
			set
			{
				if (!object.Equals(value, _indContrgiac))
				{
					OnPropertyChanging(Informations.IndContrgiac);
					_indContrgiac = value;
					
					OnPropertyChanged(Informations.IndContrgiac);
				}
			}
		}
		
		/// <summary>
		/// byte with Mandatory; a value type, so it starts at 0.
		/// </summary>
		private byte _indCostostest;
		/// <summary>
		/// IndCostostest (Alias: MG3G_INDCOSTOSTEST)
		/// </summary>
        [DataMember]
		[Mandatory]
		public byte IndCostostest 
		{ 
			get
			{
				return _indCostostest;
			}
			set
			{
				if (!object.Equals(value, _indCostostest))
				{
					OnPropertyChanging(Informations.IndCostostest);
					_indCostostest = value;
					
					OnPropertyChanged(Informations.IndCostostest);
				}
			}
		}
		
		/// <summary>
		/// byte with the same shape as IndCostostest.
		/// </summary>
		private byte _indCostostint;
		/// <summary>
		/// IndCostostint (Alias: MG3G_INDCOSTOSTINT)
		/// </summary>
        [DataMember]
		[Mandatory]
		public byte IndCostostint 
		{ 
			get
			{
				return _indCostostint;
			}
			set
			{
				if (!object.Equals(value, _indCostostint))
				{
					OnPropertyChanging(Informations.IndCostostint);
					_indCostostint = value;
					
					OnPropertyChanged(Informations.IndCostostint);
				}
			}
		}
		
		/// <summary>
		/// Decimal; it has no code link to Numlistcosvend.
		/// </summary>
		private decimal _indCosvend;
		/// <summary>
		/// IndCosvend (Alias: MG3G_INDCOSVEND)
		/// </summary>
        [DataMember]
		[WellFormedNumber(2, 0)]
		[Mandatory]
		public decimal IndCosvend 
		{ 
			get
			{
				return _indCosvend;
			}
			set
			{
				if (!object.Equals(value, _indCosvend))
				{
					OnPropertyChanging(Informations.IndCosvend);
					_indCosvend = value;
					
					OnPropertyChanged(Informations.IndCosvend);
				}
			}
		}
		
		/// <summary>
		/// Decimal with Mandatory.
		/// </summary>
		private decimal _indDaconsolid;
		/// <summary>
		/// IndDaconsolid (Alias: MG3G_INDDACONSOLID)
		/// </summary>
        [DataMember]
		[WellFormedNumber(2, 0)]
		[Mandatory]
		public decimal IndDaconsolid 
		{ 
			get
			{
				return _indDaconsolid;
			}
			set
			{
				if (!object.Equals(value, _indDaconsolid))
				{
					OnPropertyChanging(Informations.IndDaconsolid);
					_indDaconsolid = value;
					
					OnPropertyChanged(Informations.IndDaconsolid);
				}
			}
		}
		
		/// <summary>
		/// byte with Mandatory, in contrast to the decimal IndDataprezzo below.
		/// </summary>
		private byte _indDataconsint;
		/// <summary>
		/// IndDataconsint (Alias: MG3G_INDDATACONSINT)
		/// </summary>
        [DataMember]
		[Mandatory]
		public byte IndDataconsint 
		{ 
			get
			{
				return _indDataconsint;
			}
			set
			{
				if (!object.Equals(value, _indDataconsint))
				{
					OnPropertyChanging(Informations.IndDataconsint);
					_indDataconsint = value;
					
					OnPropertyChanged(Informations.IndDataconsint);
				}
			}
		}
		
		/// <summary>
		/// Decimal with WellFormedNumber(2, 0).
		/// </summary>
		private decimal _indDataprezzo;
		/// <summary>
		/// IndDataprezzo (Alias: MG3G_INDDATAPREZZO)
		/// </summary>
        [DataMember]
		[WellFormedNumber(2, 0)]
		[Mandatory]
		public decimal IndDataprezzo 
		{ 
			get
			{
				return _indDataprezzo;
			}
			set
			{
				if (!object.Equals(value, _indDataprezzo))
				{
					OnPropertyChanging(Informations.IndDataprezzo);
					_indDataprezzo = value;
					
					OnPropertyChanged(Informations.IndDataprezzo);
				}
			}
		}
		
		/// <summary>
		/// Decimal, same pattern.
		/// </summary>
		private decimal _indDefpie;
		/// <summary>
		/// IndDefpie (Alias: MG3G_INDDEFPIE)
		/// </summary>
        [DataMember]
		[WellFormedNumber(2, 0)]
		[Mandatory]
		public decimal IndDefpie 
		{ 
			get
			{
				return _indDefpie;
			}
			set
			{
				if (!object.Equals(value, _indDefpie))
				{
					OnPropertyChanging(Informations.IndDefpie);
					_indDefpie = value;
					
					OnPropertyChanged(Informations.IndDefpie);
				}
			}
		}
		
		/// <summary>
		/// Decimal, same pattern.
		/// </summary>
		private decimal _indDescont;
		/// <summary>
		/// IndDescont (Alias: MG3G_INDDESCONT)
		/// </summary>
        [DataMember]
		[WellFormedNumber(2, 0)]
		[Mandatory]
		public decimal IndDescont 
		{ 
			get
			{
				return _indDescont;
			}
			set
			{
				if (!object.Equals(value, _indDescont))
				{
					OnPropertyChanging(Informations.IndDescont);
					_indDescont = value;
					
					OnPropertyChanged(Informations.IndDescont);
				}
			}
		}
		
		/// <summary>
		/// Decimal. The Esclst properties above are strings and do not read it.
		/// </summary>
		private decimal _indEsclst;
		/// <summary>
		/// IndEsclst (Alias: MG3G_INDESCLST)
		/// </summary>
        [DataMember]
		[WellFormedNumber(2, 0)]
		[Mandatory]
		public decimal IndEsclst 
		{ 
			get
			{
				return _indEsclst;
			}
			set
			{
				if (!object.Equals(value, _indEsclst))
				{
					OnPropertyChanging(Informations.IndEsclst);
					_indEsclst = value;
					
					OnPropertyChanged(Informations.IndEsclst);
				}
			}
		}
		
		/// <summary>
		/// Decimal, same pattern.
		/// </summary>
		private decimal _indEspcamb;
		/// <summary>
		/// IndEspcamb (Alias: MG3G_INDESPCAMB)
		/// </summary>
        [DataMember]
		[WellFormedNumber(2, 0)]
		[Mandatory]
		public decimal IndEspcamb 
		{ 
			get
			{
				return _indEspcamb;
			}
			set
			{
				if (!object.Equals(value, _indEspcamb))
				{
					OnPropertyChanging(Informations.IndEspcamb);
					_indEspcamb = value;
					
					OnPropertyChanged(Informations.IndEspcamb);
				}
			}
		}
		
		/// <summary>
		/// Decimal with Mandatory.
		/// </summary>
		private decimal _indEspldist;
		/// <summary>
		/// IndEspldist (Alias: MG3G_INDESPLDIST)
		/// </summary>
        [DataMember]
		[WellFormedNumber(2, 0)]
		[Mandatory]
		public decimal IndEspldist 
		{ 
			get
			{
				return _indEspldist;
			}
			set
			{
				if (!object.Equals(value, _indEspldist))
				{
					OnPropertyChanging(Informations.IndEspldist);
					_indEspldist = value;
					
					OnPropertyChanged(Informations.IndEspldist);
				}
			}
		}
		
		/// <summary>
		/// Decimal, same pattern.
		/// </summary>
		private decimal _indEstdescart;
		/// <summary>
		/// IndEstdescart (Alias: MG3G_INDESTDESCART)
		/// </summary>
        [DataMember]
		[WellFormedNumber(2, 0)]
		[Mandatory]
		public decimal IndEstdescart 
		{ 
			get
			{
				return _indEstdescart;
			}
			set
			{
				if (!object.Equals(value, _indEstdescart))
				{
					OnPropertyChanging(Informations.IndEstdescart);
					_indEstdescart = value;
					
					OnPropertyChanged(Informations.IndEstdescart);
				}
			}
		}
		
		/// <summary>
		/// Decimal, same pattern.
		/// </summary>
		private decimal _indEvasval;
		/// <summary>
		/// IndEvasval (Alias: MG3G_INDEVASVAL)
		/// </summary>
        [DataMember]
		[WellFormedNumber(2, 0)]
		[Mandatory]
		public decimal IndEvasval 
		{ 
			get
			{
				return _indEvasval;
			}
			set
			{
				if (!object.Equals(value, _indEvasval))
				{
					OnPropertyChanging(Informations.IndEvasval);
					_indEvasval = value;
					
					OnPropertyChanged(Informations.IndEvasval);
				}
			}
		}
		
		/// <summary>
		/// byte with Mandatory, first of a run of byte properties.
		/// </summary>
		private byte _indExpformat;
		/// <summary>
		/// IndExpformat (Alias: MG3G_INDEXPFORMAT)
		/// </summary>
        [DataMember]
		[Mandatory]
		public byte IndExpformat 
		{ 
			get
			{
				return _indExpformat;
			}
			set
			{
				if (!object.Equals(value, _indExpformat))
				{
					OnPropertyChanging(Informations.IndExpformat);
					_indExpformat = value;
					
					OnPropertyChanged(Informations.IndExpformat);
				}
			}
		}
		
		/// <summary>
		/// byte, same shape.
		/// </summary>
		private byte _indExpmode;
		/// <summary>
		/// IndExpmode (Alias: MG3G_INDEXPMODE)
		/// </summary>
        [DataMember]
		[Mandatory]
		public byte IndExpmode 
		{ 
			get
			{
				return _indExpmode;
			}
			set
			{
				if (!object.Equals(value, _indExpmode))
				{
					OnPropertyChanging(Informations.IndExpmode);
					_indExpmode = value;
					
					OnPropertyChanged(Informations.IndExpmode);
				}
			}
		}
		
		/// <summary>
		/// byte, same shape.
		/// </summary>
		private byte _indExpopzioni;
		/// <summary>
		/// IndExpopzioni (Alias: MG3G_INDEXPOPZIONI)
		/// </summary>
        [DataMember]
		[Mandatory]
		public byte IndExpopzioni 
		{ 
			get
			{
				return _indExpopzioni;
			}
			set
			{
				if (!object.Equals(value, _indExpopzioni))
				{
					OnPropertyChanging(Informations.IndExpopzioni);
					_indExpopzioni = value;
					
					OnPropertyChanged(Informations.IndExpopzioni);
				}
			}
		}
		
		/// <summary>
		/// byte with Mandatory. It has no code tie to Pathexport or Templexport.
		/// </summary>
		private byte _indExport;
		/// <summary>
		/// IndExport (Alias: MG3G_INDEXPORT)
		/// </summary>
        [DataMember]
		[Mandatory]
		public byte IndExport 
		{ 
			get
			{
				return _indExport;
			}
			set
			{
				if (!object.Equals(value, _indExport))
				{
					OnPropertyChanging(Informations.IndExport);
					_indExport = value;
					
					OnPropertyChanged(Informations.IndExport);
				}
			}
		}
		
		/// <summary>
		/// byte. Corpofaxmail holds the text, and this property is not read when it is set.
		/// </summary>
		private byte _indFaxmailcorpo;
		/// <summary>
		/// IndFaxmailcorpo (Alias: MG3G_INDFAXMAILCORPO)
		/// </summary>
        [DataMember]
		[Mandatory]
		public byte IndFaxmailcorpo 
		{ 
			get
			{
				return _indFaxmailcorpo;
			}
			set
			{
				if (!object.Equals(value, _indFaxmailcorpo))
				{
					OnPropertyChanging(Informations.IndFaxmailcorpo);
					_indFaxmailcorpo = value;
					
					OnPropertyChanged(Informations.IndFaxmailcorpo);
				}
			}
		}
		
		/// <summary>
		/// byte with the same shape. Oggettofaxmail is set on its own.
		/// </summary>
		private byte _indFaxmailogg;
		/// <summary>
		/// IndFaxmailogg (Alias: MG3G_INDFAXMAILOGG)
		/// </summary>
        [DataMember]
		[Mandatory]
		public byte IndFaxmailogg 
		{ 
			get
			{
				return _indFaxmailogg;
			}
			set
			{
				if (!object.Equals(value, _indFaxmailogg))
				{
					OnPropertyChanging(Informations.IndFaxmailogg);
					_indFaxmailogg = value;
					
					OnPropertyChanged(Informations.IndFaxmailogg);
				}
			}
		}
		
		/// <summary>
		/// byte. Fungencodcontr, the string above, is unaffected by it.
		/// </summary>
		private byte _indGencodcontr;
		/// <summary>
		/// IndGencodcontr (Alias: MG3G_INDGENCODCONTR)
		/// </summary>
        [DataMember]
		[Mandatory]
		public byte IndGencodcontr 
		{ 
			get
			{
				return _indGencodcontr;
			}
			set
			{
				if (!object.Equals(value, _indGencodcontr))
				{
					OnPropertyChanging(Informations.IndGencodcontr);
					_indGencodcontr = value;
					
					OnPropertyChanged(Informations.IndGencodcontr);
				}
			}
		}
		
		/// <summary>
		/// Decimal with WellFormedNumber(2, 0) and Mandatory.
		/// </summary>
		private decimal _indGescomp;
		/// <summary>
		/// IndGescomp (Alias: MG3G_INDGESCOMP)
		/// </summary>
        [DataMember]
		[WellFormedNumber(2, 0)]
		[Mandatory]
		public decimal IndGescomp 
		{ 
			get
			{
				return _indGescomp;
			}
			set
			{
				if (!object.Equals(value, _indGescomp))
				{
					OnPropertyChanging(Informations.IndGescomp);
					_indGescomp = value;
					
					OnPropertyChanged(Informations.IndGescomp);
				}
			}
		}
		
		/// <summary>
		/// Decimal, same pattern.
		/// </summary>
		private decimal _indGesdataora;
		/// <summary>
		/// IndGesdataora (Alias: MG3G_INDGESDATAORA)
		/// </summary>
        [DataMember]
		[WellFormedNumber(2, 0)]
		[Mandatory]
		public decimal IndGesdataora 
		{ 
			get
			{
				return _indGesdataora;
			}
			set
			{
				if (!object.Equals(value, _indGesdataora))
				{
					OnPropertyChanging(Informations.IndGesdataora);
					_indGesdataora = value;
					
					OnPropertyChanged(Informations.IndGesdataora);
				}
			}
		}
		
		/// <summary>
		/// Decimal, same pattern.
		/// </summary>
		private decimal _indGrigliavarianti;
		/// <summary>
		/// IndGrigliavarianti (Alias: MG3G_INDGRIGLIAVARIANTI)
		/// </summary>
        [DataMember]
		[WellFormedNumber(2, 0)]
		[Mandatory]
		public decimal IndGrigliavarianti 
		{ 
			get
			{
				return _indGrigliavarianti;
			}
			set
			{
				if (!object.Equals(value, _indGrigliavarianti))
				{
					OnPropertyChanging(Informations.IndGrigliavarianti);
					_indGrigliavarianti = value;
					
					OnPropertyChanged(Informations.IndGrigliavarianti);
				}
			}
		}
		
		/// <summary>
		/// byte with Mandatory.
		/// </summary>
		private byte _indIncl3k;
		/// <summary>
		/// IndIncl3k (Alias: MG3G_INDINCL3K)
		/// </summary>
        [DataMember]
		[Mandatory]
		public byte IndIncl3k 
		{ 
			get
			{
				return _indIncl3k;
			}
			set
			{
				if (!object.Equals(value, _indIncl3k))
				{
					OnPropertyChanging(Informations.IndIncl3k);
					_indIncl3k = value;
					
					OnPropertyChanged(Informations.IndIncl3k);
				}
			}
		}
		
		/// <summary>
		/// byte, first of three with the same shape.
		/// </summary>
		private byte _indInclivaag;
		/// <summary>
		/// IndInclivaag (Alias: MG3G_INDINCLIVAAG)
		/// </summary>
        [DataMember]
		[Mandatory]
		public byte IndInclivaag 
		{ 
			get
			{
				return _indInclivaag;
			}
			set
			{
				if (!object.Equals(value, _indInclivaag))
				{
					OnPropertyChanging(Informations.IndInclivaag);
					_indInclivaag = value;
					
					OnPropertyChanged(Informations.IndInclivaag);
				}
			}
		}
		
		/// <summary>
		/// byte, same shape.
		/// </summary>
		private byte _indInclivand;
		/// <summary>
		/// IndInclivand (Alias: MG3G_INDINCLIVAND)
		/// </summary>
        [DataMember]
		[Mandatory]
		public byte IndInclivand 
		{ 
			get
			{
				return _indInclivand;
			}
			set
			{
				if (!object.Equals(value, _indInclivand))
				{
					OnPropertyChanging(Informations.IndInclivand);
					_indInclivand = value;
					
					OnPropertyChanged(Informations.IndInclivand);
				}
			}
		}
		
		/// <summary>
		/// byte, same shape.
		/// </summary>
		private byte _indInclivapr;
		/// <summary>
		/// IndInclivapr (Alias: MG3G_INDINCLIVAPR)
		/// </summary>
        [DataMember]
		[Mandatory]
		public byte IndInclivapr 
		{ 
			get
			{
				return _indInclivapr;
			}
			set
			{
				if (!object.Equals(value, _indInclivapr))
				{
					OnPropertyChanging(Informations.IndInclivapr);
					_indInclivapr = value;
					
					OnPropertyChanged(Informations.IndInclivapr);
				}
			}
		}
		
		/// <summary>
		/// Decimal with Mandatory.
		/// </summary>
		private decimal _indLetmem;
		/// <summary>
		/// IndLetmem (Alias: MG3G_INDLETMEM)
		/// </summary>
        [DataMember]
		[WellFormedNumber(2, 0)]
		[Mandatory]
		public decimal IndLetmem 
		{ 
			get
			{
				return _indLetmem;
			}
			set
			{
				if (!object.Equals(value, _indLetmem))
				{
					OnPropertyChanging(Informations.IndLetmem);
					_indLetmem = value;
					
					OnPropertyChanged(Informations.IndLetmem);
				}
			}
		}
		
		/// <summary>
		/// Decimal, same pattern.
		/// </summary>
		private decimal _indLisfisso;
		/// <summary>
		/// IndLisfisso (Alias: MG3G_INDLISFISSO)
		/// </summary>
        [DataMember]
		[WellFormedNumber(2, 0)]
		[Mandatory]
		public decimal IndLisfisso 
		{ 
			get
			{
				return _indLisfisso;
			}
			set
			{
				if (!object.Equals(value, _indLisfisso))
				{
					OnPropertyChanging(Informations.IndLisfisso);
					_indLisfisso = value;
					
					OnPropertyChanged(Informations.IndLisfisso);
				}
			}
		}
		
		/// <summary>
		/// byte, first of three similarly named byte properties.
		/// </summary>
		private byte _indListparest;
		/// <summary>
		/// IndListparest (Alias: MG3G_INDLISTPAREST)
		/// </summary>
        [DataMember]
		[Mandatory]
		public byte IndListparest 
		{ 
			get
			{
				return _indListparest;
			}
			set
			{
				if (!object.Equals(value, _indListparest))
				{
					OnPropertyChanging(Informations.IndListparest);
					_indListparest = value;
					
					OnPropertyChanged(Informations.IndListparest);
				}
			}
		}
		
		/// <summary>
		/// byte, same shape.
		/// </summary>
		private byte _indListparint;
		/// <summary>
		/// IndListparint (Alias: MG3G_INDLISTPARINT)
		/// </summary>
        [DataMember]
		[Mandatory]
		public byte IndListparint 
		{ 
			get
			{
				return _indListparint;
			}
			set
			{
				if (!object.Equals(value, _indListparint))
				{
					OnPropertyChanging(Informations.IndListparint);
					_indListparint = value;
					
					OnPropertyChanged(Informations.IndListparint);
				}
			}
		}
		
		/// <summary>
		/// byte; independent of IndListparint.
		/// </summary>
		private byte _indListparintmac;
		/// <summary>
		/// IndListparintmac (Alias: MG3G_INDLISTPARINTMAC)
		/// </summary>
        [DataMember]
		[Mandatory]
		public byte IndListparintmac 
		{ 
			get
			{
				return _indListparintmac;
			}
			set
			{
				if (!object.Equals(value, _indListparintmac))
				{
					OnPropertyChanging(Informations.IndListparintmac);
					_indListparintmac = value;
					
					OnPropertyChanged(Informations.IndListparintmac);
				}
			}
		}
		
		/// <summary>
		/// Decimal; Numlisvenacq is separate and nullable.
		/// </summary>
		private decimal _indLisvenacq;
		/// <summary>
		/// IndLisvenacq (Alias: MG3G_INDLISVENACQ)
		/// </summary>
        [DataMember]
		[WellFormedNumber(2, 0)]
		[Mandatory]
		public decimal IndLisvenacq 
		{ 
			get
			{
				return _indLisvenacq;
			}
			set
			{
				if (!object.Equals(value, _indLisvenacq))
				{
					OnPropertyChanging(Informations.IndLisvenacq);
					_indLisvenacq = value;
					
					OnPropertyChanged(Informations.IndLisvenacq);
				}
			}
		}
		
		/// <summary>
		/// Decimal, same pattern.
		/// </summary>
		private decimal _indMemacc;
		/// <summary>
		/// IndMemacc (Alias: MG3G_INDMEMACC)
		/// </summary>
        [DataMember]
		[WellFormedNumber(2, 0)]
		[Mandatory]
		public decimal IndMemacc 
		{ 
			get
			{
				return _indMemacc;
			}
			set
			{
				if (!object.Equals(value, _indMemacc))
				{
					OnPropertyChanging(Informations.IndMemacc);
					_indMemacc = value;
					
					OnPropertyChanged(Informations.IndMemacc);
				}
			}
		}
		
		/// <summary>
		/// Decimal, same pattern.
		/// </summary>
		private decimal _indMemprogproge;
		/// <summary>
		/// IndMemprogproge (Alias: MG3G_INDMEMPROGPROGE)
		/// </summary>
        [DataMember]
		[WellFormedNumber(2, 0)]
		[Mandatory]
		public decimal IndMemprogproge 
		{ 
			get
			{
				return _indMemprogproge;
			}
			set
			{
				if (!object.Equals(value, _indMemprogproge))
				{
					OnPropertyChanging(Informations.IndMemprogproge);
					_indMemprogproge = value;
					
					OnPropertyChanged(Informations.IndMemprogproge);
				}
			}
		}
		
		/// <summary>
		/// byte with Mandatory. Simulazblm is a separate string.
		/// </summary>
		private byte _indModalitablm;
		/// <summary>
		/// IndModalitablm (Alias: MG3G_INDMODALITABLM)
		/// </summary>
        [DataMember]
		[Mandatory]
		public byte IndModalitablm 
		{ 
			get
			{
				return _indModalitablm;
			}
			set
			{
				if (!object.Equals(value, _indModalitablm))
				{
					OnPropertyChanging(Informations.IndModalitablm);
					_indModalitablm = value;
					
					OnPropertyChanged(Informations.IndModalitablm);
				}
			}
		}
		
		/// <summary>
		/// Decimal; it has no code link to IndRegcoin.
		/// </summary>
		private decimal _indModregcoin;
		/// <summary>
		/// IndModregcoin (Alias: MG3G_INDMODREGCOIN)
		/// </summary>
        [DataMember]
		[WellFormedNumber(2, 0)]
		[Mandatory]
		public decimal IndModregcoin 
		{ 
			get
			{
				return _indModregcoin;
			}
			set
			{
				if (!object.Equals(value, _indModregcoin))
				{
					OnPropertyChanging(Informations.IndModregcoin);
					_indModregcoin = value;
					
					OnPropertyChanged(Informations.IndModregcoin);
				}
			}
		}
		
		/// <summary>
		/// Decimal, same pattern.
		/// </summary>
		private decimal _indMovubicaz;
		/// <summary>
		/// IndMovubicaz (Alias: MG3G_INDMOVUBICAZ)
		/// </summary>
        [DataMember]
		[WellFormedNumber(2, 0)]
		[Mandatory]
		public decimal IndMovubicaz 
		{ 
			get
			{
				return _indMovubicaz;
			}
			set
			{
				if (!object.Equals(value, _indMovubicaz))
				{
					OnPropertyChanging(Informations.IndMovubicaz);
					_indMovubicaz = value;
					
					OnPropertyChanged(Informations.IndMovubicaz);
				}
			}
		}
		
		/// <summary>
		/// Decimal, same pattern.
		/// </summary>
		private decimal _indNumcop;
		/// <summary>
		/// IndNumcop (Alias: MG3G_INDNUMCOP)
		/// </summary>
        [DataMember]
		[WellFormedNumber(2, 0)]
		[Mandatory]
		public decimal IndNumcop 
		{ 
			get
			{
				return _indNumcop;
			}
			set
			{
				if (!object.Equals(value, _indNumcop))
				{
					OnPropertyChanging(Informations.IndNumcop);
					_indNumcop = value;
					
					OnPropertyChanged(Informations.IndNumcop);
				}
			}
		}
		
		/// <summary>
		/// Decimal with WellFormedNumber(2, 0).
		/// </summary>
		private decimal _indPreordcl;
		/// <summary>
		/// IndPreordcl (Alias: MG3G_INDPREORDCL)
		/// </summary>
        [DataMember]
		[WellFormedNumber(2, 0)]
		[Mandatory]
		public decimal IndPreordcl 
		{ 
			get
			{
				return _indPreordcl;
			}
			set
			{
				if (!object.Equals(value, _indPreordcl))
				{
					OnPropertyChanging(Informations.IndPreordcl);
					_indPreordcl = value;
					
					OnPropertyChanged(Informations.IndPreordcl);
				}
			}
		}
		
		/// <summary>
		/// Decimal, same shape as IndPreordcl.
		/// </summary>
		private decimal _indPreordfo;
		/// <summary>
		/// IndPreordfo (Alias: MG3G_INDPREORDFO)
		/// </summary>
        [DataMember]
		[WellFormedNumber(2, 0)]
		[Mandatory]
		public decimal IndPreordfo 
		{ 
			get
			{
				return _indPreordfo;
			}
			set
			{
				if (!object.Equals(value, _indPreordfo))
				{
					OnPropertyChanging(Informations.IndPreordfo);
					_indPreordfo = value;
					
					OnPropertyChanged(Informations.IndPreordfo);
				}
			}
		}
		
		/// <summary>
		/// Decimal, same pattern.
		/// </summary>
		private decimal _indQuafor;
		/// <summary>
		/// IndQuafor (Alias: MG3G_INDQUAFOR)
		/// </summary>
        [DataMember]
		[WellFormedNumber(2, 0)]
		[Mandatory]
		public decimal IndQuafor 
		{ 
			get
			{
				return _indQuafor;
			}
			set
			{
				if (!object.Equals(value, _indQuafor))
				{
					OnPropertyChanging(Informations.IndQuafor);
					_indQuafor = value;
					
					OnPropertyChanged(Informations.IndQuafor);
				}
			}
		}
		
		/// <summary>
		/// Decimal, first of a run of similarly named Reg properties.
		/// </summary>
		private decimal _indRegacc;
		/// <summary>
		/// IndRegacc (Alias: MG3G_INDREGACC)
		/// </summary>
        [DataMember]
		[WellFormedNumber(2, 0)]
		[Mandatory]
		public decimal IndRegacc 
		{ 
			get
			{
				return _indRegacc;
			}
			set
			{
				if (!object.Equals(value, _indRegacc))
				{
					OnPropertyChanging(Informations.IndRegacc);
					_indRegacc = value;
					
					OnPropertyChanged(Informations.IndRegacc);
				}
			}
		}
		
		/// <summary>
		/// byte among the decimal Reg properties; conversions between them must be explicit.
		/// </summary>
		private byte _indRegattrest;
		/// <summary>
		/// IndRegattrest (Alias: MG3G_INDREGATTREST)
		/// </summary>
        [DataMember]
		[Mandatory]
		public byte IndRegattrest 
		{ 
			get
			{
				return _indRegattrest;
			}
			set
			{
				if (!object.Equals(value, _indRegattrest))
				{
					OnPropertyChanging(Informations.IndRegattrest);
					_indRegattrest = value;
					
					OnPropertyChanged(Informations.IndRegattrest);
				}
			}
		}
		
		/// <summary>
		/// Decimal, same pattern.
		/// </summary>
		private decimal _indRegcashf;
		/// <summary>
		/// IndRegcashf (Alias: MG3G_INDREGCASHF)
		/// </summary>
        [DataMember]
		[WellFormedNumber(2, 0)]
		[Mandatory]
		public decimal IndRegcashf 
		{ 
			get
			{
				return _indRegcashf;
			}
			set
			{
				if (!object.Equals(value, _indRegcashf))
				{
					OnPropertyChanging(Informations.IndRegcashf);
					_indRegcashf = value;
					
					OnPropertyChanged(Informations.IndRegcashf);
				}
			}
		}
		
		/// <summary>
		/// Decimal, same pattern.
		/// </summary>
		private decimal _indRegcesp;
		/// <summary>
		/// IndRegcesp (Alias: MG3G_INDREGCESP)
		/// </summary>
        [DataMember]
		[WellFormedNumber(2, 0)]
		[Mandatory]
		public decimal IndRegcesp 
		{ 
			get
			{
				return _indRegcesp;
			}
			set
			{
				if (!object.Equals(value, _indRegcesp))
				{
					OnPropertyChanging(Informations.IndRegcesp);
					_indRegcesp = value;
					
					OnPropertyChanged(Informations.IndRegcesp);
				}
			}
		}
		
		/// <summary>
		/// byte with Mandatory. CodPagCg62 is not touched when it is set.
		/// </summary>
		private byte _indRegcodpag;
		/// <summary>
		/// IndRegcodpag (Alias: MG3G_INDREGCODPAG)
		/// </summary>
        [DataMember]
		[Mandatory]
		public byte IndRegcodpag 
		{ 
			get
			{
				return _indRegcodpag;
			}
			set
			{
				if (!object.Equals(value, _indRegcodpag))
				{
					OnPropertyChanging(Informations.IndRegcodpag);
					_indRegcodpag = value;
					
					OnPropertyChanged(Informations.IndRegcodpag);
				}
			}
		}
		
		/// <summary>
		/// Decimal, same pattern.
		/// </summary>
		private decimal _indRegcoin;
		/// <summary>
		/// IndRegcoin (Alias: MG3G_INDREGCOIN)
		/// </summary>
        [DataMember]
		[WellFormedNumber(2, 0)]
		[Mandatory]
		public decimal IndRegcoin 
		{ 
			get
			{
				return _indRegcoin;
			}
			set
			{
				if (!object.Equals(value, _indRegcoin))
				{
					OnPropertyChanging(Informations.IndRegcoin);
					_indRegcoin = value;
					
					OnPropertyChanged(Informations.IndRegcoin);
				}
			}
		}
		
		/// <summary>
		/// Decimal, same pattern.
		/// </summary>
		private decimal _indRegcon;
		/// <summary>
		/// IndRegcon (Alias: MG3G_INDREGCON)
		/// </summary>
        [DataMember]
		[WellFormedNumber(2, 0)]
		[Mandatory]
		public decimal IndRegcon 
		{ 
			get
			{
				return _indRegcon;
			}
			set
			{
				if (!object.Equals(value, _indRegcon))
				{
					OnPropertyChanging(Informations.IndRegcon);
					_indRegcon = value;
					
					OnPropertyChanged(Informations.IndRegcon);
				}
			}
		}
		
		/// <summary>
		/// Decimal, same pattern.
		/// </summary>
		private decimal _indRegec;
		/// <summary>
		/// IndRegec (Alias: MG3G_INDREGEC)
		/// </summary>
        [DataMember]
		[WellFormedNumber(2, 0)]
		[Mandatory]
		public decimal IndRegec 
		{ 
			get
			{
				return _indRegec;
			}
			set
			{
				if (!object.Equals(value, _indRegec))
				{
					OnPropertyChanging(Informations.IndRegec);
					_indRegec = value;
					
					OnPropertyChanged(Informations.IndRegec);
				}
			}
		}
		
		/// <summary>
		/// Decimal. Causcontintra is stored independently.
		/// </summary>
		private decimal _indRegintra;
		/// <summary>
		/// IndRegintra (Alias: MG3G_INDREGINTRA)
		/// </summary>
        [DataMember]
		[WellFormedNumber(2, 0)]
		[Mandatory]
		public decimal IndRegintra 
		{ 
			get
			{
				return _indRegintra;
			}
			set
			{
				if (!object.Equals(value, _indRegintra))
				{
					OnPropertyChanging(Informations.IndRegintra);
					_indRegintra = value;
					
					OnPropertyChanged(Informations.IndRegintra);
				}
			}
		}
		
		/// <summary>
		/// Decimal, same pattern.
		/// </summary>
		private decimal _indRegmagaz;
		/// <summary>
		/// IndRegmagaz (Alias: MG3G_INDREGMAGAZ)
		/// </summary>
        [DataMember]
		[WellFormedNumber(2, 0)]
		[Mandatory]
		public decimal IndRegmagaz 
		{ 
			get
			{
				return _indRegmagaz;
			}
			set
			{
				if (!object.Equals(value, _indRegmagaz))
				{
					OnPropertyChanging(Informations.IndRegmagaz);
					_indRegmagaz = value;
					
					OnPropertyChanged(Informations.IndRegmagaz);
				}
			}
		}
		
		/// <summary>
		/// Decimal, same pattern.
		/// </summary>
		private decimal _indRegport;
		/// <summary>
		/// IndRegport (Alias: MG3G_INDREGPORT)
		/// </summary>
        [DataMember]
		[WellFormedNumber(2, 0)]
		[Mandatory]
		public decimal IndRegport 
		{ 
			get
			{
				return _indRegport;
			}
			set
			{
				if (!object.Equals(value, _indRegport))
				{
					OnPropertyChanging(Informations.IndRegport);
					_indRegport = value;
					
					OnPropertyChanged(Informations.IndRegport);
				}
			}
		}
		
		/// <summary>
		/// Decimal, same pattern.
		/// </summary>
		private decimal _indRegprov;
		/// <summary>
		/// IndRegprov (Alias: MG3G_INDREGPROV)
		/// </summary>
        [DataMember]
		[WellFormedNumber(2, 0)]
		[Mandatory]
		public decimal IndRegprov 
		{ 
			get
			{
				return _indRegprov;
			}
			set
			{
				if (!object.Equals(value, _indRegprov))
				{
					OnPropertyChanging(Informations.IndRegprov);
					_indRegprov = value;
					
					OnPropertyChanged(Informations.IndRegprov);
				}
			}
		}
		
		/// <summary>
		/// Decimal, same pattern.
		/// </summary>
		private decimal _indRegritac;
		/// <summary>
		/// IndRegritac (Alias: MG3G_INDREGRITAC)
		/// </summary>
        [DataMember]
		[WellFormedNumber(2, 0)]
		[Mandatory]
		public decimal IndRegritac 
		{ 
			get
			{
				return _indRegritac;
			}
			set
			{
				if (!object.Equals(value, _indRegritac))
				{
					OnPropertyChanging(Informations.IndRegritac);
					_indRegritac = value;
					
					OnPropertyChanged(Informations.IndRegritac);
				}
			}
		}
		
		/// <summary>
		/// Decimal with Mandatory.
		/// </summary>
		private decimal _indRiordcorpo;
		/// <summary>
		/// IndRiordcorpo (Alias: MG3G_INDRIORDCORPO)
		/// </summary>
        [DataMember]
		[WellFormedNumber(2, 0)]
		[Mandatory]
		public decimal IndRiordcorpo 
		{ 
			get
			{
				return _indRiordcorpo;
			}
			set
			{
				if (!object.Equals(value, _indRiordcorpo))
				{
					OnPropertyChanging(Informations.IndRiordcorpo);
					_indRiordcorpo = value;
					
					OnPropertyChanged(Informations.IndRiordcorpo);
				}
			}
		}
		
		/// <summary>
		/// Nullable decimal with WellFormedNumber(2, 0) and no Mandatory, so null is a legal stored
		/// value.
		/// </summary>
		private decimal? _indSt1;
		/// <summary>
		/// IndSt1 (Alias: MG3G_INDST1)
		/// </summary>
        [DataMember]
		[WellFormedNumber(2, 0)]
		public decimal? IndSt1 
		{ 
			get
			{
				return _indSt1;
			}
			set
			{
				if (!object.Equals(value, _indSt1))
				{
					OnPropertyChanging(Informations.IndSt1);
					_indSt1 = value;
					OnPropertyChanged(Informations.IndSt1);
				}
			}
		}
		
		/// <summary>
		/// Same nullable shape as IndSt1.
		/// </summary>
		private decimal? _indSt2;
		/// <summary>
		/// IndSt2 (Alias: MG3G_INDST2)
		/// </summary>
        [DataMember]
		[WellFormedNumber(2, 0)]
		public decimal? IndSt2 
		{ 
			get
			{
				return _indSt2;
			}
			set
			{
				if (!object.Equals(value, _indSt2))
				{
					OnPropertyChanging(Informations.IndSt2);
					_indSt2 = value;
					OnPropertyChanged(Informations.IndSt2);
				}
			}
		}
		
		/// <summary>
		/// Settable only from inside this class. The Anagrafica setter copies IndStaper from the
		/// related object or writes 0 when the relation is cleared, and the constructor seeds the
		/// field with the same 0. RangeOfValues names IndStandardPersonalizzatoMG as its declared
		/// range.
		/// </summary>
		private decimal _indStaperMg36;
		/// <summary>
		/// IndStaperMg36 (Alias: MG3G_INDSTAPER_MG36)
		/// </summary>
        [DataMember]
		[WellFormedNumber(2, 0)]
		[Mandatory]
		[RangeOfValues(RangeName = "IndStandardPersonalizzatoMG")]
		internal decimal IndStaperMg36 
		{ 
			get
			{
				return _indStaperMg36;
			}
			// The private setter keeps this value tied to Anagrafica: other code in the assembly
			// can read it through the internal getter but has no way to write it.
			private set
			{
				if (!object.Equals(value, _indStaperMg36))
				{
					OnPropertyChanging(Informations.IndStaperMg36);
					_indStaperMg36 = value;
					
					OnPropertyChanged(Informations.IndStaperMg36);
				}
			}
		}
		
		/// <summary>
		/// Decimal with WellFormedNumber(2, 0) and Mandatory.
		/// </summary>
		private decimal _indStscontr;
		/// <summary>
		/// IndStscontr (Alias: MG3G_INDSTSCONTR)
		/// </summary>
        [DataMember]
		[WellFormedNumber(2, 0)]
		[Mandatory]
		public decimal IndStscontr 
		{ 
			get
			{
				return _indStscontr;
			}
			set
			{
				if (!object.Equals(value, _indStscontr))
				{
					OnPropertyChanging(Informations.IndStscontr);
					_indStscontr = value;
					
					OnPropertyChanged(Informations.IndStscontr);
				}
			}
		}
		
		/// <summary>
		/// byte, first of three with the same shape.
		/// </summary>
		private byte _indTabpriorest;
		/// <summary>
		/// IndTabpriorest (Alias: MG3G_INDTABPRIOREST)
		/// </summary>
        [DataMember]
		[Mandatory]
		public byte IndTabpriorest 
		{ 
			get
			{
				return _indTabpriorest;
			}
			set
			{
				if (!object.Equals(value, _indTabpriorest))
				{
					OnPropertyChanging(Informations.IndTabpriorest);
					_indTabpriorest = value;
					
					OnPropertyChanged(Informations.IndTabpriorest);
				}
			}
		}
		
		/// <summary>
		/// byte, same shape.
		/// </summary>
		private byte _indTabpriorint;
		/// <summary>
		/// IndTabpriorint (Alias: MG3G_INDTABPRIORINT)
		/// </summary>
        [DataMember]
		[Mandatory]
		public byte IndTabpriorint 
		{ 
			get
			{
				return _indTabpriorint;
			}
			set
			{
				if (!object.Equals(value, _indTabpriorint))
				{
					OnPropertyChanging(Informations.IndTabpriorint);
					_indTabpriorint = value;
					
					OnPropertyChanged(Informations.IndTabpriorint);
				}
			}
		}
		
		/// <summary>
		/// byte; independent of IndTabpriorint.
		/// </summary>
		private byte _indTabpriorintmac;
		/// <summary>
		/// IndTabpriorintmac (Alias: MG3G_INDTABPRIORINTMAC)
		/// </summary>
        [DataMember]
		[Mandatory]
		public byte IndTabpriorintmac 
		{ 
			get
			{
				return _indTabpriorintmac;
			}
			set
			{
				if (!object.Equals(value, _indTabpriorintmac))
				{
					OnPropertyChanging(Informations.IndTabpriorintmac);
					_indTabpriorintmac = value;
					
					OnPropertyChanged(Informations.IndTabpriorintmac);
				}
			}
		}
		
		/// <summary>
		/// Decimal, same pattern.
		/// </summary>
		private decimal _indTestprez;
		/// <summary>
		/// IndTestprez (Alias: MG3G_INDTESTPREZ)
		/// </summary>
        [DataMember]
		[WellFormedNumber(2, 0)]
		[Mandatory]
		public decimal IndTestprez 
		{ 
			get
			{
				return _indTestprez;
			}
			set
			{
				if (!object.Equals(value, _indTestprez))
				{
					OnPropertyChanging(Informations.IndTestprez);
					_indTestprez = value;
					
					OnPropertyChanged(Informations.IndTestprez);
				}
			}
		}
		
		/// <summary>
		/// Decimal, same pattern.
		/// </summary>
		private decimal _indTipoassacc;
		/// <summary>
		/// IndTipoassacc (Alias: MG3G_INDTIPOASSACC)
		/// </summary>
        [DataMember]
		[WellFormedNumber(2, 0)]
		[Mandatory]
		public decimal IndTipoassacc 
		{ 
			get
			{
				return _indTipoassacc;
			}
			set
			{
				if (!object.Equals(value, _indTipoassacc))
				{
					OnPropertyChanging(Informations.IndTipoassacc);
					_indTipoassacc = value;
					
					OnPropertyChanged(Informations.IndTipoassacc);
				}
			}
		}
		
		/// <summary>
		/// Decimal, same pattern.
		/// </summary>
		private decimal _indTipoespl;
		/// <summary>
		/// IndTipoespl (Alias: MG3G_INDTIPOESPL)
		/// </summary>
        [DataMember]
		[WellFormedNumber(2, 0)]
		[Mandatory]
		public decimal IndTipoespl 
		{ 
			get
			{
				return _indTipoespl;
			}
			set
			{
				if (!object.Equals(value, _indTipoespl))
				{
					OnPropertyChanging(Informations.IndTipoespl);
					_indTipoespl = value;
					
					OnPropertyChanged(Informations.IndTipoespl);
				}
			}
		}
		
		/// <summary>
		/// Decimal, same pattern.
		/// </summary>
		private decimal _indTipomovcoge;
		/// <summary>
		/// IndTipomovcoge (Alias: MG3G_INDTIPOMOVCOGE)
		/// </summary>
        [DataMember]
		[WellFormedNumber(2, 0)]
		[Mandatory]
		public decimal IndTipomovcoge 
		{ 
			get
			{
				return _indTipomovcoge;
			}
			set
			{
				if (!object.Equals(value, _indTipomovcoge))
				{
					OnPropertyChanging(Informations.IndTipomovcoge);
					_indTipomovcoge = value;
					
					OnPropertyChanged(Informations.IndTipomovcoge);
				}
			}
		}
		
		/// <summary>
		/// Decimal; independent of Causcontintra.
		/// </summary>
		private decimal _indTipoopintra;
		/// <summary>
		/// IndTipoopintra (Alias: MG3G_INDTIPOOPINTRA)
		/// </summary>
        [DataMember]
		[WellFormedNumber(2, 0)]
		[Mandatory]
		public decimal IndTipoopintra 
		{ 
			get
			{
				return _indTipoopintra;
			}
			set
			{
				if (!object.Equals(value, _indTipoopintra))
				{
					OnPropertyChanging(Informations.IndTipoopintra);
					_indTipoopintra = value;
					
					OnPropertyChanged(Informations.IndTipoopintra);
				}
			}
		}
		
		/// <summary>
		/// byte with Mandatory.
		/// </summary>
		private byte _indValfasi;
		/// <summary>
		/// IndValfasi (Alias: MG3G_INDVALFASI)
		/// </summary>
        [DataMember]
		[Mandatory]
		public byte IndValfasi 
		{ 
			get
			{
				return _indValfasi;
			}
			set
			{
				if (!object.Equals(value, _indValfasi))
				{
					OnPropertyChanging(Informations.IndValfasi);
					_indValfasi = value;
					
					OnPropertyChanged(Informations.IndValfasi);
				}
			}
		}
		
		/// <summary>
		/// Decimal. Numlistdiba is stored separately.
		/// </summary>
		private decimal _indValorizdiba;
		/// <summary>
		/// IndValorizdiba (Alias: MG3G_INDVALORIZDIBA)
		/// </summary>
        [DataMember]
		[WellFormedNumber(2, 0)]
		[Mandatory]
		public decimal IndValorizdiba 
		{ 
			get
			{
				return _indValorizdiba;
			}
			set
			{
				if (!object.Equals(value, _indValorizdiba))
				{
					OnPropertyChanging(Informations.IndValorizdiba);
					_indValorizdiba = value;
					
					OnPropertyChanged(Informations.IndValorizdiba);
				}
			}
		}
		
		/// <summary>
		/// Decimal, same pattern.
		/// </summary>
		private decimal _indVisnoteart;
		/// <summary>
		/// IndVisnoteart (Alias: MG3G_INDVISNOTEART)
		/// </summary>
        [DataMember]
		[WellFormedNumber(2, 0)]
		[Mandatory]
		public decimal IndVisnoteart 
		{ 
			get
			{
				return _indVisnoteart;
			}
			set
			{
				if (!object.Equals(value, _indVisnoteart))
				{
					OnPropertyChanging(Informations.IndVisnoteart);
					_indVisnoteart = value;
					
					OnPropertyChanged(Informations.IndVisnoteart);
				}
			}
		}
		
		/// <summary>
		/// Decimal, same pattern.
		/// </summary>
		private decimal _indVisnotecli;
		/// <summary>
		/// IndVisnotecli (Alias: MG3G_INDVISNOTECLI)
		/// </summary>
        [DataMember]
		[WellFormedNumber(2, 0)]
		[Mandatory]
		public decimal IndVisnotecli 
		{ 
			get
			{
				return _indVisnotecli;
			}
			set
			{
				if (!object.Equals(value, _indVisnotecli))
				{
					OnPropertyChanging(Informations.IndVisnotecli);
					_indVisnotecli = value;
					
					OnPropertyChanged(Informations.IndVisnotecli);
				}
			}
		}
		
		/// <summary>
		/// String with MaxTextLength(20).
		/// </summary>
		private string _modtrasfstMg3n;
		/// <summary>
		/// ModtrasfstMg3n (Alias: MG3G_MODTRASFST_MG3N)
		/// </summary>
        [DataMember]
		[MaxTextLength(20)]
		public string ModtrasfstMg3n 
		{ 
			get
			{
				return _modtrasfstMg3n;
			}
			set
			{
				if (!object.Equals(value, _modtrasfstMg3n))
				{
					OnPropertyChanging(Informations.ModtrasfstMg3n);
					_modtrasfstMg3n = value;
					OnPropertyChanged(Informations.ModtrasfstMg3n);
				}
			}
		}
		
		/// <summary>
		/// Nullable decimal with WellFormedNumber(2, 0).
		/// </summary>
		private decimal? _numintbanco;
		/// <summary>
		/// Numintbanco (Alias: MG3G_NUMINTBANCO)
		/// </summary>
        [DataMember]
		[WellFormedNumber(2, 0)]
		public decimal? Numintbanco 
		{ 
			get
			{
				return _numintbanco;
			}
			set
			{
				if (!object.Equals(value, _numintbanco))
				{
					OnPropertyChanging(Informations.Numintbanco);
					_numintbanco = value;
					OnPropertyChanged(Informations.Numintbanco);
				}
			}
		}
		
		/// <summary>
		/// Nullable decimal with WellFormedNumber(3, 0), one place wider than the 2, 0 fields.
		/// </summary>
		private decimal? _numlistcosvend;
		/// <summary>
		/// Numlistcosvend (Alias: MG3G_NUMLISTCOSVEND)
		/// </summary>
        [DataMember]
		[WellFormedNumber(3, 0)]
		public decimal? Numlistcosvend 
		{ 
			get
			{
				return _numlistcosvend;
			}
			set
			{
				if (!object.Equals(value, _numlistcosvend))
				{
					OnPropertyChanging(Informations.Numlistcosvend);
					_numlistcosvend = value;
					OnPropertyChanged(Informations.Numlistcosvend);
				}
			}
		}
		
		/// <summary>
		/// Same nullable shape as Numlistcosvend.
		/// </summary>
		private decimal? _numlistdiba;
		/// <summary>
		/// Numlistdiba (Alias: MG3G_NUMLISTDIBA)
		/// </summary>
        [DataMember]
		[WellFormedNumber(3, 0)]
		public decimal? Numlistdiba 
		{ 
			get
			{
				return _numlistdiba;
			}
			set
			{
				if (!object.Equals(value, _numlistdiba))
				{
					OnPropertyChanging(Informations.Numlistdiba);
					_numlistdiba = value;
					OnPropertyChanged(Informations.Numlistdiba);
				}
			}
		}
		
		/// <summary>
		/// Same nullable shape.
		/// </summary>
		private decimal? _numlisvenacq;
		/// <summary>
		/// Numlisvenacq (Alias: MG3G_NUMLISVENACQ)
		/// </summary>
        [DataMember]
		[WellFormedNumber(3, 0)]
		public decimal? Numlisvenacq 
		{ 
			get
			{
				return _numlisvenacq;
			}
			set
			{
				if (!object.Equals(value, _numlisvenacq))
				{
					OnPropertyChanging(Informations.Numlisvenacq);
					_numlisvenacq = value;
					OnPropertyChanged(Informations.Numlisvenacq);
				}
			}
		}
		
		/// <summary>
		/// String with MaxTextLength(150).
		/// </summary>
		private string _oggettofaxmail;
		/// <summary>
		/// Oggettofaxmail (Alias: MG3G_OGGETTOFAXMAIL)
		/// </summary>
        [DataMember]
		[MaxTextLength(150)]
		public string Oggettofaxmail 
		{ 
			get
			{
				return _oggettofaxmail;
			}
			set
			{
				if (!object.Equals(value, _oggettofaxmail))
				{
					OnPropertyChanging(Informations.Oggettofaxmail);
					_oggettofaxmail = value;
					OnPropertyChanged(Informations.Oggettofaxmail);
				}
			}
		}
		
		/// <summary>
		/// String with MaxTextLength(255). It is plain text and the setter performs no path
		/// handling.
		/// </summary>
		private string _pathexport;
		/// <summary>
		/// Pathexport (Alias: MG3G_PATHEXPORT)
		/// </summary>
        [DataMember]
		[MaxTextLength(255)]
		public string Pathexport 
		{ 
			get
			{
				return _pathexport;
			}
			set
			{
				if (!object.Equals(value, _pathexport))
				{
					OnPropertyChanging(Informations.Pathexport);
					_pathexport = value;
					OnPropertyChanged(Informations.Pathexport);
				}
			}
		}
		
		/// <summary>
		/// String with MaxTextLength(2).
		/// </summary>
		private string _sezdefault;
		/// <summary>
		/// Sezdefault (Alias: MG3G_SEZDEFAULT)
		/// </summary>
        [DataMember]
		[MaxTextLength(2)]
		public string Sezdefault 
		{ 
			get
			{
				return _sezdefault;
			}
			set
			{
				if (!object.Equals(value, _sezdefault))
				{
					OnPropertyChanging(Informations.Sezdefault);
					_sezdefault = value;
					OnPropertyChanged(Informations.Sezdefault);
				}
			}
		}
		
		/// <summary>
		/// String with MaxTextLength(10).
		/// </summary>
		private string _simulazblm;
		/// <summary>
		/// Simulazblm (Alias: MG3G_SIMULAZBLM)
		/// </summary>
        [DataMember]
		[MaxTextLength(10)]
		public string Simulazblm 
		{ 
			get
			{
				return _simulazblm;
			}
			set
			{
				if (!object.Equals(value, _simulazblm))
				{
					OnPropertyChanging(Informations.Simulazblm);
					_simulazblm = value;
					OnPropertyChanged(Informations.Simulazblm);
				}
			}
		}
		
		/// <summary>
		/// Decimal with WellFormedNumber(2, 0) and Mandatory; starts at 0m.
		/// </summary>
		private decimal _stindlogo;
		/// <summary>
		/// Stindlogo (Alias: MG3G_STINDLOGO)
		/// </summary>
        [DataMember]
		[WellFormedNumber(2, 0)]
		[Mandatory]
		public decimal Stindlogo 
		{ 
			get
			{
				return _stindlogo;
			}
			set
			{
				if (!object.Equals(value, _stindlogo))
				{
					OnPropertyChanging(Informations.Stindlogo);
					_stindlogo = value;
					
					OnPropertyChanged(Informations.Stindlogo);
				}
			}
		}
		
		/// <summary>
		/// Decimal, same pattern.
		/// </summary>
		private decimal _stindprsc;
		/// <summary>
		/// Stindprsc (Alias: MG3G_STINDPRSC)
		/// </summary>
        [DataMember]
		[WellFormedNumber(2, 0)]
		[Mandatory]
		public decimal Stindprsc 
		{ 
			get
			{
				return _stindprsc;
			}
			set
			{
				if (!object.Equals(value, _stindprsc))
				{
					OnPropertyChanging(Informations.Stindprsc);
					_stindprsc = value;
					
					OnPropertyChanged(Informations.Stindprsc);
				}
			}
		}
		
		/// <summary>
		/// Decimal, same pattern.
		/// </summary>
		private decimal _stintesdit;
		/// <summary>
		/// Stintesdit (Alias: MG3G_STINTESDIT)
		/// </summary>
        [DataMember]
		[WellFormedNumber(2, 0)]
		[Mandatory]
		public decimal Stintesdit 
		{ 
			get
			{
				return _stintesdit;
			}
			set
			{
				if (!object.Equals(value, _stintesdit))
				{
					OnPropertyChanging(Informations.Stintesdit);
					_stintesdit = value;
					
					OnPropertyChanged(Informations.Stintesdit);
				}
			}
		}
		
		/// <summary>
		/// String with MaxTextLength(40), one of a pair with Stlogoit.
		/// </summary>
		private string _stlogoes;
		/// <summary>
		/// Stlogoes (Alias: MG3G_STLOGOES)
		/// </summary>
        [DataMember]
		[MaxTextLength(40)]
		public string Stlogoes 
		{ 
			get
			{
				return _stlogoes;
			}
			set
			{
				if (!object.Equals(value, _stlogoes))
				{
					OnPropertyChanging(Informations.Stlogoes);
					_stlogoes = value;
					OnPropertyChanged(Informations.Stlogoes);
				}
			}
		}
		
		/// <summary>
		/// String, same shape; set independently of Stlogoes.
		/// </summary>
		private string _stlogoit;
		/// <summary>
		/// Stlogoit (Alias: MG3G_STLOGOIT)
		/// </summary>
        [DataMember]
		[MaxTextLength(40)]
		public string Stlogoit 
		{ 
			get
			{
				return _stlogoit;
			}
			set
			{
				if (!object.Equals(value, _stlogoit))
				{
					OnPropertyChanging(Informations.Stlogoit);
					_stlogoit = value;
					OnPropertyChanged(Informations.Stlogoit);
				}
			}
		}
		
		/// <summary>
		/// Nullable decimal with WellFormedNumber(2, 0).
		/// </summary>
		private decimal? _stnumcopest;
		/// <summary>
		/// Stnumcopest (Alias: MG3G_STNUMCOPEST)
		/// </summary>
        [DataMember]
		[WellFormedNumber(2, 0)]
		public decimal? Stnumcopest 
		{ 
			get
			{
				return _stnumcopest;
			}
			set
			{
				if (!object.Equals(value, _stnumcopest))
				{
					OnPropertyChanging(Informations.Stnumcopest);
					_stnumcopest = value;
					OnPropertyChanged(Informations.Stnumcopest);
				}
			}
		}
		
		/// <summary>
		/// Same nullable shape.
		/// </summary>
		private decimal? _stnumcopita;
		/// <summary>
		/// Stnumcopita (Alias: MG3G_STNUMCOPITA)
		/// </summary>
        [DataMember]
		[WellFormedNumber(2, 0)]
		public decimal? Stnumcopita 
		{ 
			get
			{
				return _stnumcopita;
			}
			set
			{
				if (!object.Equals(value, _stnumcopita))
				{
					OnPropertyChanging(Informations.Stnumcopita);
					_stnumcopita = value;
					OnPropertyChanged(Informations.Stnumcopita);
				}
			}
		}
		
		/// <summary>
		/// Same nullable shape.
		/// </summary>
		private decimal? _stnumlogo;
		/// <summary>
		/// Stnumlogo (Alias: MG3G_STNUMLOGO)
		/// </summary>
        [DataMember]
		[WellFormedNumber(2, 0)]
		public decimal? Stnumlogo 
		{ 
			get
			{
				return _stnumlogo;
			}
			set
			{
				if (!object.Equals(value, _stnumlogo))
				{
					OnPropertyChanging(Informations.Stnumlogo);
					_stnumlogo = value;
					OnPropertyChanged(Informations.Stnumlogo);
				}
			}
		}
		
		/// <summary>
		/// Same nullable shape.
		/// </summary>
		private decimal? _stnumlogoest;
		/// <summary>
		/// Stnumlogoest (Alias: MG3G_STNUMLOGOEST)
		/// </summary>
        [DataMember]
		[WellFormedNumber(2, 0)]
		public decimal? Stnumlogoest 
		{ 
			get
			{
				return _stnumlogoest;
			}
			set
			{
				if (!object.Equals(value, _stnumlogoest))
				{
					OnPropertyChanging(Informations.Stnumlogoest);
					_stnumlogoest = value;
					OnPropertyChanged(Informations.Stnumlogoest);
				}
			}
		}
		
		/// <summary>
		/// String with MaxTextLength(40), one of a pair with Stpgmita.
		/// </summary>
		private string _stpgmest;
		/// <summary>
		/// Stpgmest (Alias: MG3G_STPGMEST)
		/// </summary>
        [DataMember]
		[MaxTextLength(40)]
		public string Stpgmest 
		{ 
			get
			{
				return _stpgmest;
			}
			set
			{
				if (!object.Equals(value, _stpgmest))
				{
					OnPropertyChanging(Informations.Stpgmest);
					_stpgmest = value;
					OnPropertyChanged(Informations.Stpgmest);
				}
			}
		}
		
		/// <summary>
		/// String, same shape.
		/// </summary>
		private string _stpgmita;
		/// <summary>
		/// Stpgmita (Alias: MG3G_STPGMITA)
		/// </summary>
        [DataMember]
		[MaxTextLength(40)]
		public string Stpgmita 
		{ 
			get
			{
				return _stpgmita;
			}
			set
			{
				if (!object.Equals(value, _stpgmita))
				{
					OnPropertyChanging(Informations.Stpgmita);
					_stpgmita = value;
					OnPropertyChanged(Informations.Stpgmita);
				}
			}
		}
		
		/// <summary>
		/// String with MaxTextLength(150).
		/// </summary>
		private string _templexport;
		/// <summary>
		/// Templexport (Alias: MG3G_TEMPLEXPORT)
		/// </summary>
        [DataMember]
		[MaxTextLength(150)]
		public string Templexport 
		{ 
			get
			{
				return _templexport;
			}
			set
			{
				if (!object.Equals(value, _templexport))
				{
					OnPropertyChanging(Informations.Templexport);
					_templexport = value;
					OnPropertyChanged(Informations.Templexport);
				}
			}
		}
		
		/// <summary>
		/// String with MaxTextLength(10).
		/// </summary>
		private string _tipocontCo01;
		/// <summary>
		/// TipocontCo01 (Alias: MG3G_TIPOCONT_CO01)
		/// </summary>
        [DataMember]
		[MaxTextLength(10)]
		public string TipocontCo01 
		{ 
			get
			{
				return _tipocontCo01;
			}
			set
			{
				if (!object.Equals(value, _tipocontCo01))
				{
					OnPropertyChanging(Informations.TipocontCo01);
					_tipocontCo01 = value;
					OnPropertyChanged(Informations.TipocontCo01);
				}
			}
		}

        /// <summary>
        /// Relation to the AnagraficaDocumentoMG this record belongs to. Assigning it drives
        /// CodDocumMg36 and IndStaperMg36.
        /// </summary>
        private AnagraficaDocumentoMG _anagrafica;
        /// <summary>
        /// Gets or sets the external entity AnagraficaDocumentoMG
        /// </summary>
        [DataMember]
		[Mandatory]
		[ExternalRelation()]
		public AnagraficaDocumentoMG Anagrafica 
		{ 
			get
			{
				return _anagrafica;
			}
			set
			{
				// object.Equals calls the related type's own Equals, so assigning an object that
				// compares equal to the current one, even a different instance, keeps the old
				// instance and raises nothing.
				if (!object.Equals(value, _anagrafica))
				{
					// The relation's Changing event fires before the derived values change and its
					// Changed event after them, so the CodDocumMg36 and IndStaperMg36
					// notifications arrive in between.
					OnPropertyChanging(Informations.Anagrafica);
					_anagrafica = value;
					
					// Reads back through the Anagrafica getter, which already returns the value
					// just stored. It then assigns through the public and private setters, so each
					// derived property raises its own notifications only if its value differs.
					if (value != null)
					{
						// Overwrites any CodDocumMg36 set earlier. Because it is a key half,
						// pointing at a different related object also changes this entity's Equals
						// result and hash code.
						CodDocumMg36 = (string)Anagrafica.GetPropertyValue("CodDocum");
						// Goes through the private setter, which is the path by which
						// IndStaperMg36 changes after construction.
						IndStaperMg36 = (decimal)Anagrafica.GetPropertyValue("IndStaper");
					}
					else
					{
						// Clearing the relation sets the derived key half to null and returns
						// IndStaperMg36 to its constructor value of 0. DittaCg18 is left as it
						// was.
						CodDocumMg36 = null;
						IndStaperMg36 = 0;
					}
					
					OnPropertyChanged(Informations.Anagrafica);
				}
			}
		}

        /// <summary>
        /// Explicit interface implementation. The getter returns the same object. The setter casts
        /// to AnagraficaDocumentoMG: null passes the cast and takes the clearing path, while any
        /// other IAnagraficaDocumentoMG implementation throws InvalidCastException before anything
        /// changes.
        /// </summary>
        IAnagraficaDocumentoMG IAnagraficaDocumentoDittaMG.Anagrafica
        {
            get
            {
                return Anagrafica;
            }
            set
            {
                Anagrafica = (AnagraficaDocumentoMG)value;
            }
        }

        #endregion
		
		#region Key
		
		/// <summary>
		/// Gets the typed key for this entity
		/// </summary>
		public AnagraficaDocumentoDittaMGKey CurrentKey
		{
			// The cast throws InvalidCastException if the base returns a key of any type other
			// than AnagraficaDocumentoDittaMGKey, which is the type both CreateKey overrides
			// build.
			get { return (AnagraficaDocumentoDittaMGKey)((IEntityWithKey)this).CurrentKey; }
		}

		/// <summary>
		/// Codebase for the key related to the entity: AnagraficaDocumentoDittaMG
		/// </summary>
		[DataContract(IsReference = true)]
		public class AnagraficaDocumentoDittaMGKey: BaseKey
		{
			#region Constructors
			
			/// <summary>
			/// Default class constructor for AnagraficaDocumentoDittaMGKey
			/// </summary>
			public AnagraficaDocumentoDittaMGKey() : base() { }

			/// <summary>
			/// Extended class constructor for AnagraficaDocumentoDittaMGKey
			/// </summary>
			public AnagraficaDocumentoDittaMGKey(AnagraficaDocumentoDittaMG currentEntity) : base(currentEntity) { }
			
			#endregion

			#region Properties
			
			/// <summary>
			/// Used only while no EntityOwner is attached; once an owner is present the getter
			/// ignores this field.
			/// </summary>
			private string _codDocumMg36; 
			/// <summary>
			/// DataMember on the property means serializing an attached key reads the entity's
			/// current value, not this field.
			/// </summary>
			[DataMember]
			public string CodDocumMg36
			{
				get
				{ 
					// An attached key reads live from the entity, so a later change to the
					// entity's CodDocumMg36, for example from assigning Anagrafica, shows up here
					// without touching the key.
					if (EntityOwner != null)
						return ((AnagraficaDocumentoDittaMG)EntityOwner).CodDocumMg36;
					return _codDocumMg36; 
				}
				set
				{
					// The field is written even when an owner is attached, so if the owner is
					// later removed the key still holds the last value set through it, not later
					// entity changes.
					_codDocumMg36 = value; 
					// Writing through an attached key goes through the entity's setter and raises
					// the entity's change notifications.
					if (EntityOwner != null)
						((AnagraficaDocumentoDittaMG)EntityOwner).CodDocumMg36 = value;
				}
			}
			
			/// <summary>
			/// Detached storage for the second key half; it starts at 0m like the entity's own
			/// field.
			/// </summary>
			private decimal _dittaCg18; 
			[DataMember]
			public decimal DittaCg18
			{
				get
				{ 
					// Same read-through rule as CodDocumMg36: the owner's value wins whenever an
					// owner is attached.
					if (EntityOwner != null)
						return ((AnagraficaDocumentoDittaMG)EntityOwner).DittaCg18;
					return _dittaCg18; 
				}
				set
				{
					_dittaCg18 = value; 
					// For a key whose owner holds DittaCg18 = 3, setting key.DittaCg18 = 7 stores
					// 7 in both the field and the entity, and both then read 7.
					if (EntityOwner != null)
						((AnagraficaDocumentoDittaMG)EntityOwner).DittaCg18 = value;
				}
			}
			
			#endregion
			
		}

		#endregion

		#region Set/Get External Entities
		
        /// <summary>
        /// Sets the external entity AnagraficaDocumentoMG from its key
        /// </summary>
        public void SetExternal_Anagrafica_FromKey(AnagraficaDocumentoMG.AnagraficaDocumentoMGKey externalKey)
        {
            // Passes the relation name and the external key to the base class's LoadExternal,
            // where the actual loading happens.
            LoadExternal(Informations.Anagrafica, externalKey);
        }

		#endregion

		#region Custom GetHashCode & Equals 	
		/// <summary>
		/// Equality is key-based. After base.Equals accepts, only CodDocumMg36 and DittaCg18 are
		/// compared here, so two instances that differ in any other property still count as equal
		/// unless the added-items check or the optional extension says otherwise.
		/// </summary>
		public override bool Equals(object obj)
		{
			// base.Equals must return true before obj is cast. If it accepted an object of another
			// type, the cast below would throw InvalidCastException.
			if (!base.Equals(obj)) return false;
			AnagraficaDocumentoDittaMG txObj = (AnagraficaDocumentoDittaMG)obj;
			
			// Check for simple properties' new values
			if (!Object.Equals(CodDocumMg36, txObj.CodDocumMg36)) return false;
			// Decimal equality ignores scale, so 5m and 5.00m compare equal here.
			if (!Object.Equals(DittaCg18, txObj.DittaCg18)) return false;
			
			// Check eventual added items
			if (!CustomEqualityEvaluationForAddedItems(txObj))
				return false;
			
			// Extended Equality Evaluation
			ICanExtendEntityEquals<AnagraficaDocumentoDittaMG> ajObj = this as ICanExtendEntityEquals<AnagraficaDocumentoDittaMG>;
			// The extension is consulted only when this instance itself implements
			// ICanExtendEntityEquals. Otherwise the key comparison and the added-items check
			// decide.
			return ajObj == null || ajObj.ExtendEquals(txObj);
		}

		/// <summary>
		/// Hashes the same two key properties that Equals compares, so equal keys give equal
		/// hashes. A null CodDocumMg36 contributes 0, leaving only the DittaCg18 hash.
		/// </summary>
		public override int GetHashCode()
		{
			// XOR is order-insensitive and maps two equal inputs to 0, so distinct keys can
			// collide. That only slows hash lookups; it does not change their results.
			int ajResult = (CodDocumMg36 == null ? 0 : CodDocumMg36.GetHashCode()) ^ DittaCg18.GetHashCode();
			
			// Extended Hash Code
			ICanExtendEntityEquals<AnagraficaDocumentoDittaMG> ajObj = this as ICanExtendEntityEquals<AnagraficaDocumentoDittaMG>;
			// The extension's hash is mixed in only when the extension exists, matching the case
			// in which Equals calls ExtendEquals.
			if (ajObj == null)
				return ajResult;
			return ajResult ^ ajObj.ExtendGetHashCode();
		}

		/// <summary>
		/// Casting to object avoids calling this operator recursively. A null left side equals only
		/// a null right side; a non-null left side defers to Equals.
		/// </summary>
		public static bool operator ==(AnagraficaDocumentoDittaMG obj, AnagraficaDocumentoDittaMG other)
		{
			return (object)obj != null ? obj.Equals(other) : (object)other == null;
		}

		/// <summary>
		/// Defined as the negation of == so the two operators always agree.
		/// </summary>
		public static bool operator !=(AnagraficaDocumentoDittaMG obj, AnagraficaDocumentoDittaMG other)
		{
			return !(obj == other);
		}	
		#endregion

		#region Reapply Codebase Methods
		
        /// <summary>
        /// Override for the method CreateKey
        /// </summary>
        public override IEntityKey CreateKey()
        {
            // Built through the parameterless constructor, which passes no entity to BaseKey, so
            // its properties work from their own fields.
            return new AnagraficaDocumentoDittaMGKey();
        }

        /// <summary>
        /// Override for the method CreateKey
        /// </summary>
        public override IEntityKey CreateKey(IEntity currentEntity)
        {
            // Casts the argument, so any other IEntity type throws InvalidCastException. The key
            // is built around the given entity and reads and writes through it.
            return new AnagraficaDocumentoDittaMGKey((AnagraficaDocumentoDittaMG)currentEntity);
        }

		#endregion
    }
}
