namespace SolraDex.Alyante.MG_TabelleModulo
{
    using System;

    using SolraDex.AlyCE.DomainModel;
    using SolraDex.AlyCE.DomainModel.Validations;
    using SolraDex.AlyCE.Shared.Contracts.DomainModel;
    using SolraDex.AlyCE.Shared.Contracts;
    
    using System.ComponentModel.DataAnnotations;
    using System.Runtime.Serialization;
    
    
    /// <summary>
    /// Provide access to the properties and methods of the <c>ParametroMagazzinoMGSet</c> entityset.
    /// </summary>
    /// <remarks>
    /// Versione: <c>7.1.06</c> - Modello: <c>AlyanteCE</c>
    /// </remarks>
    [MetadataType(typeof(ParametroMagazzinoMG_Validations))]
    [DataContract(IsReference = true)]
    public class ParametroMagazzinoMG : BaseEntity, IParametroMagazzinoContract, IEntityWithTypedKey<ParametroMagazzinoMG.ParametroMagazzinoMGKey>
    {

        /// <summary>
        /// Database informations and metadata.
        /// </summary>
        public static class DatabaseInformations
        {
            /// <summary>
            /// Underlying database object name
            /// </summary>
            public const string TableName = "MG50_PARMAGAZ";
            /// <summary>
            /// Underlying database field name for the Aggfifomag property
            /// </summary>
            public const string Aggfifomag = "MG50_AGGFIFOMAG";
            /// <summary>
            /// Underlying database field name for the Basericprev property
            /// </summary>
            public const string Basericprev = "MG50_BASERICPREV";
            /// <summary>
            /// Underlying database field name for the Bvmapplric property
            /// </summary>
            public const string Bvmapplric = "MG50_BVMAPPLRIC";
            /// <summary>
            /// Underlying database field name for the Bvmapplsc property
            /// </summary>
            public const string Bvmapplsc = "MG50_BVMAPPLSC";
            /// <summary>
            /// Underlying database field name for the Bvmcalcolo property
            /// </summary>
            public const string Bvmcalcolo = "MG50_BVMCALCOLO";
            /// <summary>
            /// Underlying database field name for the CodConfdefMg96 property
            /// </summary>
            public const string CodConfdefMg96 = "MG50_CODCONFDEF_MG96";
            /// <summary>
            /// Underlying database field name for the CodPrioMg0g property
            /// </summary>
            public const string CodPrioMg0g = "MG50_CODPRIO_MG0G";
            /// <summary>
            /// Underlying database field name for the Contrgiac property
            /// </summary>
            public const string Contrgiac = "MG50_CONTRGIAC";
            /// <summary>
            /// Underlying database field name for the Decimcolli property
            /// </summary>
            public const string Decimcolli = "MG50_DECIMCOLLI";
            /// <summary>
            /// Underlying database field name for the Decimqta1 property
            /// </summary>
            public const string Decimqta1 = "MG50_DECIMQTA1";
            /// <summary>
            /// Underlying database field name for the Decimqta2 property
            /// </summary>
            public const string Decimqta2 = "MG50_DECIMQTA2";
            /// <summary>
            /// Underlying database field name for the DepclavattMg58 property
            /// </summary>
            public const string DepclavattMg58 = "MG50_DEPCLAVATT_MG58";
            /// <summary>
            /// Underlying database field name for the DepclavMg58 property
            /// </summary>
            public const string DepclavMg58 = "MG50_DEPCLAV_MG58";
            /// <summary>
            /// Underlying database field name for the DepdefaultMg58 property
            /// </summary>
            public const string DepdefaultMg58 = "MG50_DEPDEFAULT_MG58";
            /// <summary>
            /// Underlying database field name for the DittaCg18 property
            /// </summary>
            public const string DittaCg18 = "MG50_DITTA_CG18";
            /// <summary>
            /// Underlying database field name for the FlgArtalter property
            /// </summary>
            public const string FlgArtalter = "MG50_FLGARTALTER";
            /// <summary>
            /// Underlying database field name for the FlgArtcli property
            /// </summary>
            public const string FlgArtcli = "MG50_FLGARTCLI";
            /// <summary>
            /// Underlying database field name for the FlgArtconc property
            /// </summary>
            public const string FlgArtconc = "MG50_FLGARTCONC";
            /// <summary>
            /// Underlying database field name for the FlgArtfor property
            /// </summary>
            public const string FlgArtfor = "MG50_FLGARTFOR";
            /// <summary>
            /// Underlying database field name for the FlgArtsost property
            /// </summary>
            public const string FlgArtsost = "MG50_FLGARTSOST";
            /// <summary>
            /// Underlying database field name for the FlgBarcode property
            /// </summary>
            public const string FlgBarcode = "MG50_FLGBARCODE";
            /// <summary>
            /// Underlying database field name for the FlgBlmattrfest property
            /// </summary>
            public const string FlgBlmattrfest = "MG50_FLGBLMATTRFEST";
            /// <summary>
            /// Underlying database field name for the FlgBlmcalconsoc property
            /// </summary>
            public const string FlgBlmcalconsoc = "MG50_FLGBLMCALCONSOC";
            /// <summary>
            /// Underlying database field name for the FlgBlmdataoc property
            /// </summary>
            public const string FlgBlmdataoc = "MG50_FLGBLMDATAOC";
            /// <summary>
            /// Underlying database field name for the FlgBlmggpulizia property
            /// </summary>
            public const string FlgBlmggpulizia = "MG50_FLGBLMGGPULIZIA";
            /// <summary>
            /// Underlying database field name for the FlgBvm property
            /// </summary>
            public const string FlgBvm = "MG50_FLGBVM";
            /// <summary>
            /// Underlying database field name for the FlgConfmult property
            /// </summary>
            public const string FlgConfmult = "MG50_FLGCONFMULT";
            /// <summary>
            /// Underlying database field name for the FlgCosplavest property
            /// </summary>
            public const string FlgCosplavest = "MG50_FLGCOSPLAVEST";
            /// <summary>
            /// Underlying database field name for the FlgCospmacch property
            /// </summary>
            public const string FlgCospmacch = "MG50_FLGCOSPMACCH";
            /// <summary>
            /// Underlying database field name for the FlgCospmanod property
            /// </summary>
            public const string FlgCospmanod = "MG50_FLGCOSPMANOD";
            /// <summary>
            /// Underlying database field name for the FlgCospmater property
            /// </summary>
            public const string FlgCospmater = "MG50_FLGCOSPMATER";
            /// <summary>
            /// Underlying database field name for the FlgCosultacq property
            /// </summary>
            public const string FlgCosultacq = "MG50_FLGCOSULTACQ";
            /// <summary>
            /// Underlying database field name for the FlgDepos property
            /// </summary>
            public const string FlgDepos = "MG50_FLGDEPOS";
            /// <summary>
            /// Underlying database field name for the FlgDesling property
            /// </summary>
            public const string FlgDesling = "MG50_FLGDESLING";
            /// <summary>
            /// Underlying database field name for the FlgDittecol property
            /// </summary>
            public const string FlgDittecol = "MG50_FLGDITTECOL";
            /// <summary>
            /// Underlying database field name for the FlgFabbxdep property
            /// </summary>
            public const string FlgFabbxdep = "MG50_FLGFABBXDEP";
            /// <summary>
            /// Underlying database field name for the FlgFamigl property
            /// </summary>
            public const string FlgFamigl = "MG50_FLGFAMIGL";
            /// <summary>
            /// Underlying database field name for the FlgFornoart property
            /// </summary>
            public const string FlgFornoart = "MG50_FLGFORNOART";
            /// <summary>
            /// Underlying database field name for the FlgGruppi property
            /// </summary>
            public const string FlgGruppi = "MG50_FLGGRUPPI";
            /// <summary>
            /// Underlying database field name for the FlgLetmem property
            /// </summary>
            public const string FlgLetmem = "MG50_FLGLETMEM";
            /// <summary>
            /// Underlying database field name for the FlgLifo property
            /// </summary>
            public const string FlgLifo = "MG50_FLGLIFO";
            /// <summary>
            /// Underlying database field name for the FlgLifogrp property
            /// </summary>
            public const string FlgLifogrp = "MG50_FLGLIFOGRP";
            /// <summary>
            /// Underlying database field name for the FlgMarche property
            /// </summary>
            public const string FlgMarche = "MG50_FLGMARCHE";
            /// <summary>
            /// Underlying database field name for the FlgOrdletmem property
            /// </summary>
            public const string FlgOrdletmem = "MG50_FLGORDLETMEM";
            /// <summary>
            /// Underlying database field name for the FlgPreultcli property
            /// </summary>
            public const string FlgPreultcli = "MG50_FLGPREULTCLI";
            /// <summary>
            /// Underlying database field name for the FlgPreultfor property
            /// </summary>
            public const string FlgPreultfor = "MG50_FLGPREULTFOR";
            /// <summary>
            /// Underlying database field name for the FlgPreultven property
            /// </summary>
            public const string FlgPreultven = "MG50_FLGPREULTVEN";
            /// <summary>
            /// Underlying database field name for the FlgQtaubicaz property
            /// </summary>
            public const string FlgQtaubicaz = "MG50_FLGQTAUBICAZ";
            /// <summary>
            /// Underlying database field name for the FlgRaggr1 property
            /// </summary>
            public const string FlgRaggr1 = "MG50_FLGRAGGR1";
            /// <summary>
            /// Underlying database field name for the FlgRaggr2 property
            /// </summary>
            public const string FlgRaggr2 = "MG50_FLGRAGGR2";
            /// <summary>
            /// Underlying database field name for the FlgRaggr3 property
            /// </summary>
            public const string FlgRaggr3 = "MG50_FLGRAGGR3";
            /// <summary>
            /// Underlying database field name for the FlgRaggr4 property
            /// </summary>
            public const string FlgRaggr4 = "MG50_FLGRAGGR4";
            /// <summary>
            /// Underlying database field name for the FlgRicartalias property
            /// </summary>
            public const string FlgRicartalias = "MG50_FLGRICARTALIAS";
            /// <summary>
            /// Underlying database field name for the FlgRicartartcli property
            /// </summary>
            public const string FlgRicartartcli = "MG50_FLGRICARTARTCLI";
            /// <summary>
            /// Underlying database field name for the FlgRicartartfor property
            /// </summary>
            public const string FlgRicartartfor = "MG50_FLGRICARTARTFOR";
            /// <summary>
            /// Underlying database field name for the FlgRicartbarcode property
            /// </summary>
            public const string FlgRicartbarcode = "MG50_FLGRICARTBARCODE";
            /// <summary>
            /// Underlying database field name for the FlgSgruppi property
            /// </summary>
            public const string FlgSgruppi = "MG50_FLGSGRUPPI";
            /// <summary>
            /// Underlying database field name for the FlgSottofam property
            /// </summary>
            public const string FlgSottofam = "MG50_FLGSOTTOFAM";
            /// <summary>
            /// Underlying database field name for the FlgSt1 property
            /// </summary>
            public const string FlgSt1 = "MG50_FLGST1";
            /// <summary>
            /// Underlying database field name for the FlgSt2 property
            /// </summary>
            public const string FlgSt2 = "MG50_FLGST2";
            /// <summary>
            /// Underlying database field name for the FlgSt3 property
            /// </summary>
            public const string FlgSt3 = "MG50_FLGST3";
            /// <summary>
            /// Underlying database field name for the FlgSt4 property
            /// </summary>
            public const string FlgSt4 = "MG50_FLGST4";
            /// <summary>
            /// Underlying database field name for the FlgVarartalt property
            /// </summary>
            public const string FlgVarartalt = "MG50_FLGVARARTALT";
            /// <summary>
            /// Underlying database field name for the FlgVarartcli property
            /// </summary>
            public const string FlgVarartcli = "MG50_FLGVARARTCLI";
            /// <summary>
            /// Underlying database field name for the FlgVarartconc property
            /// </summary>
            public const string FlgVarartconc = "MG50_FLGVARARTCONC";
            /// <summary>
            /// Underlying database field name for the FlgVarartfor property
            /// </summary>
            public const string FlgVarartfor = "MG50_FLGVARARTFOR";
            /// <summary>
            /// Underlying database field name for the FlgVarartsost property
            /// </summary>
            public const string FlgVarartsost = "MG50_FLGVARARTSOST";
            /// <summary>
            /// Underlying database field name for the FlgVarbarcode property
            /// </summary>
            public const string FlgVarbarcode = "MG50_FLGVARBARCODE";
            /// <summary>
            /// Underlying database field name for the FlgVarconf property
            /// </summary>
            public const string FlgVarconf = "MG50_FLGVARCONF";
            /// <summary>
            /// Underlying database field name for the FlgVarianti property
            /// </summary>
            public const string FlgVarianti = "MG50_FLGVARIANTI";
            /// <summary>
            /// Underlying database field name for the FlgVarlifo property
            /// </summary>
            public const string FlgVarlifo = "MG50_FLGVARLIFO";
            /// <summary>
            /// Underlying database field name for the FlgVarlist property
            /// </summary>
            public const string FlgVarlist = "MG50_FLGVARLIST";
            /// <summary>
            /// Underlying database field name for the FlgVarpackl property
            /// </summary>
            public const string FlgVarpackl = "MG50_FLGVARPACKL";
            /// <summary>
            /// Underlying database field name for the FlgVarubicdin property
            /// </summary>
            public const string FlgVarubicdin = "MG50_FLGVARUBICDIN";
            /// <summary>
            /// Underlying database field name for the IdmediaCg99 property
            /// </summary>
            public const string IdmediaCg99 = "MG50_IDMEDIA_CG99";
            /// <summary>
            /// Underlying database field name for the IndAllinart property
            /// </summary>
            public const string IndAllinart = "MG50_INDALLINART";
            /// <summary>
            /// Underlying database field name for the IndApplicaz property
            /// </summary>
            public const string IndApplicaz = "MG50_INDAPPLICAZ";
            /// <summary>
            /// Underlying database field name for the IndBlmevmultidep property
            /// </summary>
            public const string IndBlmevmultidep = "MG50_INDBLMEVMULTIDEP";
            /// <summary>
            /// Underlying database field name for the IndBlmforzature property
            /// </summary>
            public const string IndBlmforzature = "MG50_INDBLMFORZATURE";
            /// <summary>
            /// Underlying database field name for the IndBlmmultidep property
            /// </summary>
            public const string IndBlmmultidep = "MG50_INDBLMMULTIDEP";
            /// <summary>
            /// Underlying database field name for the IndBloccomerce property
            /// </summary>
            public const string IndBloccomerce = "MG50_INDBLOCCOMERCE";
            /// <summary>
            /// Underlying database field name for the IndCalcpre1 property
            /// </summary>
            public const string IndCalcpre1 = "MG50_INDCALCPRE1";
            /// <summary>
            /// Underlying database field name for the IndCalcpre2 property
            /// </summary>
            public const string IndCalcpre2 = "MG50_INDCALCPRE2";
            /// <summary>
            /// Underlying database field name for the IndCalcprnet property
            /// </summary>
            public const string IndCalcprnet = "MG50_INDCALCPRNET";
            /// <summary>
            /// Underlying database field name for the IndCalcqta1 property
            /// </summary>
            public const string IndCalcqta1 = "MG50_INDCALCQTA1";
            /// <summary>
            /// Underlying database field name for the IndCalcqta2 property
            /// </summary>
            public const string IndCalcqta2 = "MG50_INDCALCQTA2";
            /// <summary>
            /// Underlying database field name for the IndCallanagrart property
            /// </summary>
            public const string IndCallanagrart = "MG50_INDCALLANAGRART";
            /// <summary>
            /// Underlying database field name for the IndCallclifor property
            /// </summary>
            public const string IndCallclifor = "MG50_INDCALLCLIFOR";
            /// <summary>
            /// Underlying database field name for the IndCambiostato property
            /// </summary>
            public const string IndCambiostato = "MG50_INDCAMBIOSTATO";
            /// <summary>
            /// Underlying database field name for the IndCodart property
            /// </summary>
            public const string IndCodart = "MG50_INDCODART";
            /// <summary>
            /// Underlying database field name for the IndCodpger property
            /// </summary>
            public const string IndCodpger = "MG50_INDCODPGER";
            /// <summary>
            /// Underlying database field name for the IndFatconv property
            /// </summary>
            public const string IndFatconv = "MG50_INDFATCONV";
            /// <summary>
            /// Underlying database field name for the IndFiltrosubcod property
            /// </summary>
            public const string IndFiltrosubcod = "MG50_INDFILTROSUBCOD";
            /// <summary>
            /// Underlying database field name for the IndGricdelta property
            /// </summary>
            public const string IndGricdelta = "MG50_INDGRICDELTA";
            /// <summary>
            /// Underlying database field name for the IndLookup property
            /// </summary>
            public const string IndLookup = "MG50_INDLOOKUP";
            /// <summary>
            /// Underlying database field name for the IndSt1 property
            /// </summary>
            public const string IndSt1 = "MG50_INDST1";
            /// <summary>
            /// Underlying database field name for the IndSt2 property
            /// </summary>
            public const string IndSt2 = "MG50_INDST2";
            /// <summary>
            /// Underlying database field name for the IndStatoMg6w property
            /// </summary>
            public const string IndStatoMg6w = "MG50_INDSTATO_MG6W";
            /// <summary>
            /// Underlying database field name for the IndUm2 property
            /// </summary>
            public const string IndUm2 = "MG50_INDUM2";
            /// <summary>
            /// Underlying database field name for the IndVardiba property
            /// </summary>
            public const string IndVardiba = "MG50_INDVARDIBA";
            /// <summary>
            /// Underlying database field name for the IndVarscorte property
            /// </summary>
            public const string IndVarscorte = "MG50_INDVARSCORTE";
            /// <summary>
            /// Underlying database field name for the IndVarubic property
            /// </summary>
            public const string IndVarubic = "MG50_INDVARUBIC";
            /// <summary>
            /// Underlying database field name for the Numlisacq property
            /// </summary>
            public const string Numlisacq = "MG50_NUMLISACQ";
            /// <summary>
            /// Underlying database field name for the Numlisricprev property
            /// </summary>
            public const string Numlisricprev = "MG50_NUMLISRICPREV";
            /// <summary>
            /// Underlying database field name for the Numlisvend property
            /// </summary>
            public const string Numlisvend = "MG50_NUMLISVEND";
            /// <summary>
            /// Underlying database field name for the Visartalter property
            /// </summary>
            public const string Visartalter = "MG50_VISARTALTER";
            /// <summary>
            /// Underlying database field name for the Visartsost property
            /// </summary>
            public const string Visartsost = "MG50_VISARTSOST";
            /// <summary>
            /// Underlying database field name for the Visgiacditcol property
            /// </summary>
            public const string Visgiacditcol = "MG50_VISGIACDITCOL";
        }
        
        /// <summary>
        /// Entity informations and metadata.
        /// </summary>
        public static class Informations
        {
            /// <summary>
            /// Entity type name.
            /// </summary>
            public const string EntityName = "ParametroMagazzinoMG";
            /// <summary>
            /// Matching entityset name.
            /// </summary>
            public const string EntitySetName = "ParametroMagazzinoMGSet";
            /// <summary>
            /// Name for the Aggfifomag entity property
            /// </summary>
            public const string Aggfifomag = "Aggfifomag";
            /// <summary>
            /// Name for the Basericprev entity property
            /// </summary>
            public const string Basericprev = "Basericprev";
            /// <summary>
            /// Name for the Bvmapplric entity property
            /// </summary>
            public const string Bvmapplric = "Bvmapplric";
            /// <summary>
            /// Name for the Bvmapplsc entity property
            /// </summary>
            public const string Bvmapplsc = "Bvmapplsc";
            /// <summary>
            /// Name for the Bvmcalcolo entity property
            /// </summary>
            public const string Bvmcalcolo = "Bvmcalcolo";
            /// <summary>
            /// Name for the CodConfdefMg96 entity property
            /// </summary>
            public const string CodConfdefMg96 = "CodConfdefMg96";
            /// <summary>
            /// Name for the CodPrioMg0g entity property
            /// </summary>
            public const string CodPrioMg0g = "CodPrioMg0g";
            /// <summary>
            /// Name for the Contrgiac entity property
            /// </summary>
            public const string Contrgiac = "Contrgiac";
            /// <summary>
            /// Name for the Decimcolli entity property
            /// </summary>
            public const string Decimcolli = "Decimcolli";
            /// <summary>
            /// Name for the Decimqta1 entity property
            /// </summary>
            public const string Decimqta1 = "Decimqta1";
            /// <summary>
            /// Name for the Decimqta2 entity property
            /// </summary>
            public const string Decimqta2 = "Decimqta2";
            /// <summary>
            /// Name for the DepclavattMg58 entity property
            /// </summary>
            public const string DepclavattMg58 = "DepclavattMg58";
            /// <summary>
            /// Name for the DepclavMg58 entity property
            /// </summary>
            public const string DepclavMg58 = "DepclavMg58";
            /// <summary>
            /// Name for the DepdefaultMg58 entity property
            /// </summary>
            public const string DepdefaultMg58 = "DepdefaultMg58";
            /// <summary>
            /// Name for the DittaCg18 entity property
            /// </summary>
            public const string DittaCg18 = "DittaCg18";
            /// <summary>
            /// Name for the FlgArtalter entity property
            /// </summary>
            public const string FlgArtalter = "FlgArtalter";
            /// <summary>
            /// Name for the FlgArtcli entity property
            /// </summary>
            public const string FlgArtcli = "FlgArtcli";
            /// <summary>
            /// Name for the FlgArtconc entity property
            /// </summary>
            public const string FlgArtconc = "FlgArtconc";
            /// <summary>
            /// Name for the FlgArtfor entity property
            /// </summary>
            public const string FlgArtfor = "FlgArtfor";
            /// <summary>
            /// Name for the FlgArtsost entity property
            /// </summary>
            public const string FlgArtsost = "FlgArtsost";
            /// <summary>
            /// Name for the FlgBarcode entity property
            /// </summary>
            public const string FlgBarcode = "FlgBarcode";
            /// <summary>
            /// Name for the FlgBlmattrfest entity property
            /// </summary>
            public const string FlgBlmattrfest = "FlgBlmattrfest";
            /// <summary>
            /// Name for the FlgBlmcalconsoc entity property
            /// </summary>
            public const string FlgBlmcalconsoc = "FlgBlmcalconsoc";
            /// <summary>
            /// Name for the FlgBlmdataoc entity property
            /// </summary>
            public const string FlgBlmdataoc = "FlgBlmdataoc";
            /// <summary>
            /// Name for the FlgBlmggpulizia entity property
            /// </summary>
            public const string FlgBlmggpulizia = "FlgBlmggpulizia";
            /// <summary>
            /// Name for the FlgBvm entity property
            /// </summary>
            public const string FlgBvm = "FlgBvm";
            /// <summary>
            /// Name for the FlgConfmult entity property
            /// </summary>
            public const string FlgConfmult = "FlgConfmult";
            /// <summary>
            /// Name for the FlgCosplavest entity property
            /// </summary>
            public const string FlgCosplavest = "FlgCosplavest";
            /// <summary>
            /// Name for the FlgCospmacch entity property
            /// </summary>
            public const string FlgCospmacch = "FlgCospmacch";
            /// <summary>
            /// Name for the FlgCospmanod entity property
            /// </summary>
            public const string FlgCospmanod = "FlgCospmanod";
            /// <summary>
            /// Name for the FlgCospmater entity property
            /// </summary>
            public const string FlgCospmater = "FlgCospmater";
            /// <summary>
            /// Name for the FlgCosultacq entity property
            /// </summary>
            public const string FlgCosultacq = "FlgCosultacq";
            /// <summary>
            /// Name for the FlgDepos entity property
            /// </summary>
            public const string FlgDepos = "FlgDepos";
            /// <summary>
            /// Name for the FlgDesling entity property
            /// </summary>
            public const string FlgDesling = "FlgDesling";
            /// <summary>
            /// Name for the FlgDittecol entity property
            /// </summary>
            public const string FlgDittecol = "FlgDittecol";
            /// <summary>
            /// Name for the FlgFabbxdep entity property
            /// </summary>
            public const string FlgFabbxdep = "FlgFabbxdep";
            /// <summary>
            /// Name for the FlgFamigl entity property
            /// </summary>
            public const string FlgFamigl = "FlgFamigl";
            /// <summary>
            /// Name for the FlgFornoart entity property
            /// </summary>
            public const string FlgFornoart = "FlgFornoart";
            /// <summary>
            /// Name for the FlgGruppi entity property
            /// </summary>
            public const string FlgGruppi = "FlgGruppi";
            /// <summary>
            /// Name for the FlgLetmem entity property
            /// </summary>
            public const string FlgLetmem = "FlgLetmem";
            /// <summary>
            /// Name for the FlgLifo entity property
            /// </summary>
            public const string FlgLifo = "FlgLifo";
            /// <summary>
            /// Name for the FlgLifogrp entity property
            /// </summary>
            public const string FlgLifogrp = "FlgLifogrp";
            /// <summary>
            /// Name for the FlgMarche entity property
            /// </summary>
            public const string FlgMarche = "FlgMarche";
            /// <summary>
            /// Name for the FlgOrdletmem entity property
            /// </summary>
            public const string FlgOrdletmem = "FlgOrdletmem";
            /// <summary>
            /// Name for the FlgPreultcli entity property
            /// </summary>
            public const string FlgPreultcli = "FlgPreultcli";
            /// <summary>
            /// Name for the FlgPreultfor entity property
            /// </summary>
            public const string FlgPreultfor = "FlgPreultfor";
            /// <summary>
            /// Name for the FlgPreultven entity property
            /// </summary>
            public const string FlgPreultven = "FlgPreultven";
            /// <summary>
            /// Name for the FlgQtaubicaz entity property
            /// </summary>
            public const string FlgQtaubicaz = "FlgQtaubicaz";
            /// <summary>
            /// Name for the FlgRaggr1 entity property
            /// </summary>
            public const string FlgRaggr1 = "FlgRaggr1";
            /// <summary>
            /// Name for the FlgRaggr2 entity property
            /// </summary>
            public const string FlgRaggr2 = "FlgRaggr2";
            /// <summary>
            /// Name for the FlgRaggr3 entity property
            /// </summary>
            public const string FlgRaggr3 = "FlgRaggr3";
            /// <summary>
            /// Name for the FlgRaggr4 entity property
            /// </summary>
            public const string FlgRaggr4 = "FlgRaggr4";
            /// <summary>
            /// Name for the FlgRicartalias entity property
            /// </summary>
            public const string FlgRicartalias = "FlgRicartalias";
            /// <summary>
            /// Name for the FlgRicartartcli entity property
            /// </summary>
            public const string FlgRicartartcli = "FlgRicartartcli";
            /// <summary>
            /// Name for the FlgRicartartfor entity property
            /// </summary>
            public const string FlgRicartartfor = "FlgRicartartfor";
            /// <summary>
            /// Name for the FlgRicartbarcode entity property
            /// </summary>
            public const string FlgRicartbarcode = "FlgRicartbarcode";
            /// <summary>
            /// Name for the FlgSgruppi entity property
            /// </summary>
            public const string FlgSgruppi = "FlgSgruppi";
            /// <summary>
            /// Name for the FlgSottofam entity property
            /// </summary>
            public const string FlgSottofam = "FlgSottofam";
            /// <summary>
            /// Name for the FlgSt1 entity property
            /// </summary>
            public const string FlgSt1 = "FlgSt1";
            /// <summary>
            /// Name for the FlgSt2 entity property
            /// </summary>
            public const string FlgSt2 = "FlgSt2";
            /// <summary>
            /// Name for the FlgSt3 entity property
            /// </summary>
            public const string FlgSt3 = "FlgSt3";
            /// <summary>
            /// Name for the FlgSt4 entity property
            /// </summary>
            public const string FlgSt4 = "FlgSt4";
            /// <summary>
            /// Name for the FlgVarartalt entity property
            /// </summary>
            public const string FlgVarartalt = "FlgVarartalt";
            /// <summary>
            /// Name for the FlgVarartcli entity property
            /// </summary>
            public const string FlgVarartcli = "FlgVarartcli";
            /// <summary>
            /// Name for the FlgVarartconc entity property
            /// </summary>
            public const string FlgVarartconc = "FlgVarartconc";
            /// <summary>
            /// Name for the FlgVarartfor entity property
            /// </summary>
            public const string FlgVarartfor = "FlgVarartfor";
            /// <summary>
            /// Name for the FlgVarartsost entity property
            /// </summary>
            public const string FlgVarartsost = "FlgVarartsost";
            /// <summary>
            /// Name for the FlgVarbarcode entity property
            /// </summary>
            public const string FlgVarbarcode = "FlgVarbarcode";
            /// <summary>
            /// Name for the FlgVarconf entity property
            /// </summary>
            public const string FlgVarconf = "FlgVarconf";
            /// <summary>
            /// Name for the FlgVarianti entity property
            /// </summary>
            public const string FlgVarianti = "FlgVarianti";
            /// <summary>
            /// Name for the FlgVarlifo entity property
            /// </summary>
            public const string FlgVarlifo = "FlgVarlifo";
            /// <summary>
            /// Name for the FlgVarlist entity property
            /// </summary>
            public const string FlgVarlist = "FlgVarlist";
            /// <summary>
            /// Name for the FlgVarpackl entity property
            /// </summary>
            public const string FlgVarpackl = "FlgVarpackl";
            /// <summary>
            /// Name for the FlgVarubicdin entity property
            /// </summary>
            public const string FlgVarubicdin = "FlgVarubicdin";
            /// <summary>
            /// Name for the IdmediaCg99 entity property
            /// </summary>
            public const string IdmediaCg99 = "IdmediaCg99";
            /// <summary>
            /// Name for the IndAllinart entity property
            /// </summary>
            public const string IndAllinart = "IndAllinart";
            /// <summary>
            /// Name for the IndApplicaz entity property
            /// </summary>
            public const string IndApplicaz = "IndApplicaz";
            /// <summary>
            /// Name for the IndBlmevmultidep entity property
            /// </summary>
            public const string IndBlmevmultidep = "IndBlmevmultidep";
            /// <summary>
            /// Name for the IndBlmforzature entity property
            /// </summary>
            public const string IndBlmforzature = "IndBlmforzature";
            /// <summary>
            /// Name for the IndBlmmultidep entity property
            /// </summary>
            public const string IndBlmmultidep = "IndBlmmultidep";
            /// <summary>
            /// Name for the IndBloccomerce entity property
            /// </summary>
            public const string IndBloccomerce = "IndBloccomerce";
            /// <summary>
            /// Name for the IndCalcpre1 entity property
            /// </summary>
            public const string IndCalcpre1 = "IndCalcpre1";
            /// <summary>
            /// Name for the IndCalcpre2 entity property
            /// </summary>
            public const string IndCalcpre2 = "IndCalcpre2";
            /// <summary>
            /// Name for the IndCalcprnet entity property
            /// </summary>
            public const string IndCalcprnet = "IndCalcprnet";
            /// <summary>
            /// Name for the IndCalcqta1 entity property
            /// </summary>
            public const string IndCalcqta1 = "IndCalcqta1";
            /// <summary>
            /// Name for the IndCalcqta2 entity property
            /// </summary>
            public const string IndCalcqta2 = "IndCalcqta2";
            /// <summary>
            /// Name for the IndCallanagrart entity property
            /// </summary>
            public const string IndCallanagrart = "IndCallanagrart";
            /// <summary>
            /// Name for the IndCallclifor entity property
            /// </summary>
            public const string IndCallclifor = "IndCallclifor";
            /// <summary>
            /// Name for the IndCambiostato entity property
            /// </summary>
            public const string IndCambiostato = "IndCambiostato";
            /// <summary>
            /// Name for the IndCodart entity property
            /// </summary>
            public const string IndCodart = "IndCodart";
            /// <summary>
            /// Name for the IndCodpger entity property
            /// </summary>
            public const string IndCodpger = "IndCodpger";
            /// <summary>
            /// Name for the IndFatconv entity property
            /// </summary>
            public const string IndFatconv = "IndFatconv";
            /// <summary>
            /// Name for the IndFiltrosubcod entity property
            /// </summary>
            public const string IndFiltrosubcod = "IndFiltrosubcod";
            /// <summary>
            /// Name for the IndGricdelta entity property
            /// </summary>
            public const string IndGricdelta = "IndGricdelta";
            /// <summary>
            /// Name for the IndLookup entity property
            /// </summary>
            public const string IndLookup = "IndLookup";
            /// <summary>
            /// Name for the IndSt1 entity property
            /// </summary>
            public const string IndSt1 = "IndSt1";
            /// <summary>
            /// Name for the IndSt2 entity property
            /// </summary>
            public const string IndSt2 = "IndSt2";
            /// <summary>
            /// Name for the IndStatoMg6w entity property
            /// </summary>
            public const string IndStatoMg6w = "IndStatoMg6w";
            /// <summary>
            /// Name for the IndUm2 entity property
            /// </summary>
            public const string IndUm2 = "IndUm2";
            /// <summary>
            /// Name for the IndVardiba entity property
            /// </summary>
            public const string IndVardiba = "IndVardiba";
            /// <summary>
            /// Name for the IndVarscorte entity property
            /// </summary>
            public const string IndVarscorte = "IndVarscorte";
            /// <summary>
            /// Name for the IndVarubic entity property
            /// </summary>
            public const string IndVarubic = "IndVarubic";
            /// <summary>
            /// Name for the Numlisacq entity property
            /// </summary>
            public const string Numlisacq = "Numlisacq";
            /// <summary>
            /// Name for the Numlisricprev entity property
            /// </summary>
            public const string Numlisricprev = "Numlisricprev";
            /// <summary>
            /// Name for the Numlisvend entity property
            /// </summary>
            public const string Numlisvend = "Numlisvend";
            /// <summary>
            /// Name for the Visartalter entity property
            /// </summary>
            public const string Visartalter = "Visartalter";
            /// <summary>
            /// Name for the Visartsost entity property
            /// </summary>
            public const string Visartsost = "Visartsost";
            /// <summary>
            /// Name for the Visgiacditcol entity property
            /// </summary>
            public const string Visgiacditcol = "Visgiacditcol";
			
        }
        /// <summary>
        /// Initializes the metadata informations and validation/parsing logics 
        /// for the current type.
        /// </summary>
        static ParametroMagazzinoMG()
        {
            // Registering the buddy class with TypeDescriptor lets validators and designers that
            // read attributes through TypeDescriptor see the rules declared on
            // ParametroMagazzinoMG_Validations as if they sat on this type. The MetadataType
            // attribute on the class is not enough for Validator in .NET Framework on its own. The
            // static constructor runs once per AppDomain, before the first instance is built or
            // any static member is used, so the registration is always in place before any
            // validation runs.
            System.ComponentModel.TypeDescriptor.AddProviderTransparent(
                new System.ComponentModel.DataAnnotations.AssociatedMetadataTypeTypeDescriptionProvider(
                typeof(ParametroMagazzinoMG), typeof(ParametroMagazzinoMG_Validations)),  typeof(ParametroMagazzinoMG));
        }
        
        /// <summary>
        /// Initializes a new instes of the <c>ParametroMagazzinoMG</c> class.
        /// </summary>
        public ParametroMagazzinoMG() : 
                base()
        {
        }
        
        /// <summary>
        /// Convert.ToInt32 rounds a fraction to the nearest integer with ties to even (2.5 gives 2,
        /// 3.5 gives 4), and throws OverflowException outside the int range.
        /// </summary>
        int IParametroMagazzinoContract.Allineamento => Convert.ToInt32(IndAllinart);
        
        /// <summary>
        /// A new ContestiVariante is built on every read. Edits to the returned object never reach
        /// this entity, and later edits to the entity never reach an object already handed out. Any
        /// flag above zero counts as on; 0 and negative values count as off. The three enum members
        /// go through Convert.ToInt16 and a plain cast: fractions round to even, a number with no
        /// matching enum member passes through as an unnamed enum value instead of failing, and
        /// values outside the short range throw OverflowException.
        /// </summary>
        ContestiVariante IParametroMagazzinoContract.Contesti => new ContestiVariante
        {
            Confezioni = FlgVarconf > 0,
            Lifo = FlgVarlifo > 0,
            Listini = FlgVarlist > 0,
            PackingList = FlgVarpackl > 0,
            UbicMult = FlgVarubicdin > 0,
            BarCode = FlgVarbarcode > 0,
            ArtClienti = FlgVarartcli > 0,
            ArtFornitori = FlgVarartfor > 0,
            ArtAltern = FlgVarartalt > 0,
            ArtSost = FlgVarartsost > 0,
            ArtConc = FlgVarartconc > 0,
            Scorte = (ScorteTipo)Convert.ToInt16(IndVarscorte),
            UbicFisse = (UbicFisseTipo)Convert.ToInt16(IndVarubic),
            DiBa = (DiBaTipo)Convert.ToInt16(IndVardiba)
        };

        /// <summary>
        /// Uses the same conversion as Allineamento: ties round to even, and values outside the int
        /// range throw.
        /// </summary>
        int IParametroMagazzinoContract.GestioneCodiceArticolo => Convert.ToInt32(IndCodart);

        /// <summary>
        /// Only a value above zero switches variant handling on, so a negative stored value reads
        /// as off.
        /// </summary>
        bool IParametroMagazzinoContract.GestioneVariante => FlgVarianti > 0;

        /// <summary>
        /// Built fresh on every read, like Contesti. Each search is on only when its flag is above
        /// zero.
        /// </summary>
        RicercheAlternative IParametroMagazzinoContract.Ricerche => new RicercheAlternative
        {
            Alias = FlgRicartalias > 0,
            BarCode = FlgRicartbarcode > 0,
            ArtCli = FlgRicartartcli > 0,
            ArtFor = FlgRicartartfor > 0
        };

        /// <summary>
        /// Passed through as the stored decimal with no conversion. The values allowed are those
        /// named by the RangeOfValues rule on IndCodpger.
        /// </summary>
        decimal IParametroMagazzinoContract.GestioneCodiceParlante => IndCodpger;

        /// <summary>
        /// Passed through unchanged as a decimal, unlike Allineamento and GestioneCodiceArticolo,
        /// which are converted to int.
        /// </summary>
        decimal IParametroMagazzinoContract.ChiamataGestioneCliFor => IndCallclifor;

        /// <summary>
        /// On only when FlgFamigl is above zero.
        /// </summary>
        bool IParametroMagazzinoContract.FlgFamiglia => FlgFamigl > 0;

        /// <summary>
        /// On only when FlgSottofam is above zero.
        /// </summary>
        bool IParametroMagazzinoContract.FlgSottofamiglia => FlgSottofam > 0;

        /// <summary>
        /// On only when FlgGruppi is above zero.
        /// </summary>
        bool IParametroMagazzinoContract.FlgGruppo => FlgGruppi > 0;

        /// <summary>
        /// On only when FlgSgruppi is above zero.
        /// </summary>
        bool IParametroMagazzinoContract.FlgSGruppo => FlgSgruppi > 0;



        #region Entity properties
        /// <summary>
        /// Gets or sets the value for the Aggfifomag property mapping the
        /// <c>MG50_AGGFIFOMAG</c> database field.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        [WellFormedNumberAttribute(1, 0)]
        public decimal Aggfifomag
        {
            get
            {
                return this._aggfifomag;
            }
            set
            {
                // The equality test skips both the assignment and the notifications when nothing
                // changes. object.Equals compares boxed decimals by value, so assigning 1.0 over a
                // stored 1 raises no notification and keeps the stored value, including its scale.
                if ((object.Equals(value, this._aggfifomag) == false))
                {
                    // Changing is raised before the field is written and Changed after it, so
                    // listeners see the old value first and the new one second. Swapping the order
                    // would show them the new value both times.
                    this.OnPropertyChanging("Aggfifomag");
                    this._aggfifomag = value;
                    this.OnPropertyChanged("Aggfifomag");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value for the Basericprev property mapping the
        /// <c>MG50_BASERICPREV</c> database field.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        [WellFormedNumberAttribute(2, 0)]
        public decimal Basericprev
        {
            get
            {
                return this._basericprev;
            }
            set
            {
                if ((object.Equals(value, this._basericprev) == false))
                {
                    this.OnPropertyChanging("Basericprev");
                    this._basericprev = value;
                    this.OnPropertyChanged("Basericprev");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value for the Bvmapplric property mapping the
        /// <c>MG50_BVMAPPLRIC</c> database field.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        [WellFormedNumberAttribute(2, 0)]
        public decimal Bvmapplric
        {
            get
            {
                return this._bvmapplric;
            }
            set
            {
                if ((object.Equals(value, this._bvmapplric) == false))
                {
                    this.OnPropertyChanging("Bvmapplric");
                    this._bvmapplric = value;
                    this.OnPropertyChanged("Bvmapplric");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value for the Bvmapplsc property mapping the
        /// <c>MG50_BVMAPPLSC</c> database field.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        [WellFormedNumberAttribute(2, 0)]
        public decimal Bvmapplsc
        {
            get
            {
                return this._bvmapplsc;
            }
            set
            {
                if ((object.Equals(value, this._bvmapplsc) == false))
                {
                    this.OnPropertyChanging("Bvmapplsc");
                    this._bvmapplsc = value;
                    this.OnPropertyChanged("Bvmapplsc");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value for the Bvmcalcolo property mapping the
        /// <c>MG50_BVMCALCOLO</c> database field.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        [WellFormedNumberAttribute(2, 0)]
        public decimal Bvmcalcolo
        {
            get
            {
                return this._bvmcalcolo;
            }
            set
            {
                if ((object.Equals(value, this._bvmcalcolo) == false))
                {
                    this.OnPropertyChanging("Bvmcalcolo");
                    this._bvmcalcolo = value;
                    this.OnPropertyChanged("Bvmcalcolo");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value for the CodConfdefMg96 property mapping the
        /// <c>MG50_CODCONFDEF_MG96</c> database field.
        /// </summary>
        [DataMember()]
        [MaxTextLengthAttribute(12)]
        public string CodConfdefMg96
        {
            get
            {
                return this._codConfdefMg96;
            }
            set
            {
                // String comparison here is ordinal and case-sensitive, so "ab" over "AB" counts
                // as a change, and null and an empty string count as different values.
                if ((object.Equals(value, this._codConfdefMg96) == false))
                {
                    this.OnPropertyChanging("CodConfdefMg96");
                    this._codConfdefMg96 = value;
                    this.OnPropertyChanged("CodConfdefMg96");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value for the CodPrioMg0g property mapping the
        /// <c>MG50_CODPRIO_MG0G</c> database field.
        /// </summary>
        [DataMember()]
        [WellFormedNumberAttribute(5, 0)]
        public decimal? CodPrioMg0g
        {
            get
            {
                return this._codPrioMg0g;
            }
            set
            {
                // Assigning null over null is no change. Assigning 0 over null, or null over 0, is
                // a change and raises both notifications.
                if ((object.Equals(value, this._codPrioMg0g) == false))
                {
                    this.OnPropertyChanging("CodPrioMg0g");
                    this._codPrioMg0g = value;
                    this.OnPropertyChanged("CodPrioMg0g");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value for the Contrgiac property mapping the
        /// <c>MG50_CONTRGIAC</c> database field.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        [WellFormedNumberAttribute(2, 0)]
        public decimal Contrgiac
        {
            get
            {
                return this._contrgiac;
            }
            set
            {
                if ((object.Equals(value, this._contrgiac) == false))
                {
                    this.OnPropertyChanging("Contrgiac");
                    this._contrgiac = value;
                    this.OnPropertyChanged("Contrgiac");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value for the Decimcolli property mapping the
        /// <c>MG50_DECIMCOLLI</c> database field.
        /// </summary>
        [DataMember()]
        [WellFormedNumberAttribute(1, 0)]
        public decimal? Decimcolli
        {
            // Nullable and not mandatory, unlike Decimqta1, so readers must handle null as a
            // stored value.
            get
            {
                return this._decimcolli;
            }
            set
            {
                if ((object.Equals(value, this._decimcolli) == false))
                {
                    this.OnPropertyChanging("Decimcolli");
                    this._decimcolli = value;
                    this.OnPropertyChanged("Decimcolli");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value for the Decimqta1 property mapping the
        /// <c>MG50_DECIMQTA1</c> database field.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        [WellFormedNumberAttribute(1, 0)]
        public decimal Decimqta1
        {
            get
            {
                return this._decimqta1;
            }
            set
            {
                if ((object.Equals(value, this._decimqta1) == false))
                {
                    this.OnPropertyChanging("Decimqta1");
                    this._decimqta1 = value;
                    this.OnPropertyChanged("Decimqta1");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value for the Decimqta2 property mapping the
        /// <c>MG50_DECIMQTA2</c> database field.
        /// </summary>
        [DataMember()]
        [WellFormedNumberAttribute(1, 0)]
        public decimal? Decimqta2
        {
            // Nullable and not mandatory, unlike Decimqta1, so null is a valid stored value here.
            get
            {
                return this._decimqta2;
            }
            set
            {
                if ((object.Equals(value, this._decimqta2) == false))
                {
                    this.OnPropertyChanging("Decimqta2");
                    this._decimqta2 = value;
                    this.OnPropertyChanged("Decimqta2");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value for the DepclavattMg58 property mapping the
        /// <c>MG50_DEPCLAVATT_MG58</c> database field.
        /// </summary>
        [DataMember()]
        [MaxTextLengthAttribute(2)]
        public string DepclavattMg58
        {
            get
            {
                return this._depclavattMg58;
            }
            set
            {
                if ((object.Equals(value, this._depclavattMg58) == false))
                {
                    this.OnPropertyChanging("DepclavattMg58");
                    this._depclavattMg58 = value;
                    this.OnPropertyChanged("DepclavattMg58");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value for the DepclavMg58 property mapping the
        /// <c>MG50_DEPCLAV_MG58</c> database field.
        /// </summary>
        [DataMember()]
        [MaxTextLengthAttribute(2)]
        public string DepclavMg58
        {
            get
            {
                return this._depclavMg58;
            }
            set
            {
                if ((object.Equals(value, this._depclavMg58) == false))
                {
                    this.OnPropertyChanging("DepclavMg58");
                    this._depclavMg58 = value;
                    this.OnPropertyChanged("DepclavMg58");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value for the DepdefaultMg58 property mapping the
        /// <c>MG50_DEPDEFAULT_MG58</c> database field.
        /// </summary>
        [DataMember()]
        [MaxTextLengthAttribute(2)]
        public string DepdefaultMg58
        {
            get
            {
                return this._depdefaultMg58;
            }
            set
            {
                if ((object.Equals(value, this._depdefaultMg58) == false))
                {
                    this.OnPropertyChanging("DepdefaultMg58");
                    this._depdefaultMg58 = value;
                    this.OnPropertyChanged("DepdefaultMg58");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value for the DittaCg18 property mapping the
        /// <c>MG50_DITTA_CG18</c> database field.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        [WellFormedNumberAttribute(5, 0)]
        public decimal DittaCg18
        {
            get
            {
                return this._dittaCg18;
            }
            // DittaCg18 is also the entity key. A key bound to this entity reads this property, so
            // changing it moves the record to another company as far as Equals, GetHashCode and
            // CurrentKey are concerned.
            set
            {
                if ((object.Equals(value, this._dittaCg18) == false))
                {
                    this.OnPropertyChanging("DittaCg18");
                    this._dittaCg18 = value;
                    this.OnPropertyChanged("DittaCg18");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value for the FlgArtalter property mapping the
        /// <c>MG50_FLGARTALTER</c> database field.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        [FlagAttribute()]
        public decimal FlgArtalter
        {
            get
            {
                return this._flgArtalter;
            }
            set
            {
                if ((object.Equals(value, this._flgArtalter) == false))
                {
                    this.OnPropertyChanging("FlgArtalter");
                    this._flgArtalter = value;
                    this.OnPropertyChanged("FlgArtalter");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value for the FlgArtcli property mapping the
        /// <c>MG50_FLGARTCLI</c> database field.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        [FlagAttribute()]
        public decimal FlgArtcli
        {
            get
            {
                return this._flgArtcli;
            }
            set
            {
                if ((object.Equals(value, this._flgArtcli) == false))
                {
                    this.OnPropertyChanging("FlgArtcli");
                    this._flgArtcli = value;
                    this.OnPropertyChanged("FlgArtcli");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value for the FlgArtconc property mapping the
        /// <c>MG50_FLGARTCONC</c> database field.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        [FlagAttribute()]
        public decimal FlgArtconc
        {
            get
            {
                return this._flgArtconc;
            }
            set
            {
                if ((object.Equals(value, this._flgArtconc) == false))
                {
                    this.OnPropertyChanging("FlgArtconc");
                    this._flgArtconc = value;
                    this.OnPropertyChanged("FlgArtconc");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value for the FlgArtfor property mapping the
        /// <c>MG50_FLGARTFOR</c> database field.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        [FlagAttribute()]
        public decimal FlgArtfor
        {
            get
            {
                return this._flgArtfor;
            }
            set
            {
                if ((object.Equals(value, this._flgArtfor) == false))
                {
                    this.OnPropertyChanging("FlgArtfor");
                    this._flgArtfor = value;
                    this.OnPropertyChanged("FlgArtfor");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value for the FlgArtsost property mapping the
        /// <c>MG50_FLGARTSOST</c> database field.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        [FlagAttribute()]
        public decimal FlgArtsost
        {
            get
            {
                return this._flgArtsost;
            }
            set
            {
                if ((object.Equals(value, this._flgArtsost) == false))
                {
                    this.OnPropertyChanging("FlgArtsost");
                    this._flgArtsost = value;
                    this.OnPropertyChanged("FlgArtsost");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value for the FlgBarcode property mapping the
        /// <c>MG50_FLGBARCODE</c> database field.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        [FlagAttribute()]
        public decimal FlgBarcode
        {
            get
            {
                return this._flgBarcode;
            }
            set
            {
                if ((object.Equals(value, this._flgBarcode) == false))
                {
                    this.OnPropertyChanging("FlgBarcode");
                    this._flgBarcode = value;
                    this.OnPropertyChanged("FlgBarcode");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value for the FlgBlmattrfest property mapping the
        /// <c>MG50_FLGBLMATTRFEST</c> database field.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        [FlagAttribute()]
        public decimal FlgBlmattrfest
        {
            get
            {
                return this._flgBlmattrfest;
            }
            set
            {
                if ((object.Equals(value, this._flgBlmattrfest) == false))
                {
                    this.OnPropertyChanging("FlgBlmattrfest");
                    this._flgBlmattrfest = value;
                    this.OnPropertyChanged("FlgBlmattrfest");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value for the FlgBlmcalconsoc property mapping the
        /// <c>MG50_FLGBLMCALCONSOC</c> database field.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        [FlagAttribute()]
        public decimal FlgBlmcalconsoc
        {
            get
            {
                return this._flgBlmcalconsoc;
            }
            set
            {
                if ((object.Equals(value, this._flgBlmcalconsoc) == false))
                {
                    this.OnPropertyChanging("FlgBlmcalconsoc");
                    this._flgBlmcalconsoc = value;
                    this.OnPropertyChanged("FlgBlmcalconsoc");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value for the FlgBlmdataoc property mapping the
        /// <c>MG50_FLGBLMDATAOC</c> database field.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        [FlagAttribute()]
        public decimal FlgBlmdataoc
        {
            get
            {
                return this._flgBlmdataoc;
            }
            set
            {
                if ((object.Equals(value, this._flgBlmdataoc) == false))
                {
                    this.OnPropertyChanging("FlgBlmdataoc");
                    this._flgBlmdataoc = value;
                    this.OnPropertyChanged("FlgBlmdataoc");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value for the FlgBlmggpulizia property mapping the
        /// <c>MG50_FLGBLMGGPULIZIA</c> database field.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        [FlagAttribute()]
        public decimal FlgBlmggpulizia
        {
            get
            {
                return this._flgBlmggpulizia;
            }
            set
            {
                if ((object.Equals(value, this._flgBlmggpulizia) == false))
                {
                    this.OnPropertyChanging("FlgBlmggpulizia");
                    this._flgBlmggpulizia = value;
                    this.OnPropertyChanged("FlgBlmggpulizia");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value for the FlgBvm property mapping the
        /// <c>MG50_FLGBVM</c> database field.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        [FlagAttribute()]
        public decimal FlgBvm
        {
            get
            {
                return this._flgBvm;
            }
            set
            {
                if ((object.Equals(value, this._flgBvm) == false))
                {
                    this.OnPropertyChanging("FlgBvm");
                    this._flgBvm = value;
                    this.OnPropertyChanged("FlgBvm");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value for the FlgConfmult property mapping the
        /// <c>MG50_FLGCONFMULT</c> database field.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        [FlagAttribute()]
        public decimal FlgConfmult
        {
            get
            {
                return this._flgConfmult;
            }
            set
            {
                if ((object.Equals(value, this._flgConfmult) == false))
                {
                    this.OnPropertyChanging("FlgConfmult");
                    this._flgConfmult = value;
                    this.OnPropertyChanged("FlgConfmult");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value for the FlgCosplavest property mapping the
        /// <c>MG50_FLGCOSPLAVEST</c> database field.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        [FlagAttribute()]
        public decimal FlgCosplavest
        {
            get
            {
                return this._flgCosplavest;
            }
            set
            {
                if ((object.Equals(value, this._flgCosplavest) == false))
                {
                    this.OnPropertyChanging("FlgCosplavest");
                    this._flgCosplavest = value;
                    this.OnPropertyChanged("FlgCosplavest");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value for the FlgCospmacch property mapping the
        /// <c>MG50_FLGCOSPMACCH</c> database field.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        [FlagAttribute()]
        public decimal FlgCospmacch
        {
            get
            {
                return this._flgCospmacch;
            }
            set
            {
                if ((object.Equals(value, this._flgCospmacch) == false))
                {
                    this.OnPropertyChanging("FlgCospmacch");
                    this._flgCospmacch = value;
                    this.OnPropertyChanged("FlgCospmacch");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value for the FlgCospmanod property mapping the
        /// <c>MG50_FLGCOSPMANOD</c> database field.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        [FlagAttribute()]
        public decimal FlgCospmanod
        {
            get
            {
                return this._flgCospmanod;
            }
            set
            {
                if ((object.Equals(value, this._flgCospmanod) == false))
                {
                    this.OnPropertyChanging("FlgCospmanod");
                    this._flgCospmanod = value;
                    this.OnPropertyChanged("FlgCospmanod");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value for the FlgCospmater property mapping the
        /// <c>MG50_FLGCOSPMATER</c> database field.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        [FlagAttribute()]
        public decimal FlgCospmater
        {
            get
            {
                return this._flgCospmater;
            }
            set
            {
                if ((object.Equals(value, this._flgCospmater) == false))
                {
                    this.OnPropertyChanging("FlgCospmater");
                    this._flgCospmater = value;
                    this.OnPropertyChanged("FlgCospmater");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value for the FlgCosultacq property mapping the
        /// <c>MG50_FLGCOSULTACQ</c> database field.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        [FlagAttribute()]
        public decimal FlgCosultacq
        {
            get
            {
                return this._flgCosultacq;
            }
            set
            {
                if ((object.Equals(value, this._flgCosultacq) == false))
                {
                    this.OnPropertyChanging("FlgCosultacq");
                    this._flgCosultacq = value;
                    this.OnPropertyChanged("FlgCosultacq");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value for the FlgDepos property mapping the
        /// <c>MG50_FLGDEPOS</c> database field.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        [FlagAttribute()]
        public decimal FlgDepos
        {
            get
            {
                return this._flgDepos;
            }
            set
            {
                if ((object.Equals(value, this._flgDepos) == false))
                {
                    this.OnPropertyChanging("FlgDepos");
                    this._flgDepos = value;
                    this.OnPropertyChanged("FlgDepos");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value for the FlgDesling property mapping the
        /// <c>MG50_FLGDESLING</c> database field.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        [FlagAttribute()]
        public decimal FlgDesling
        {
            get
            {
                return this._flgDesling;
            }
            set
            {
                if ((object.Equals(value, this._flgDesling) == false))
                {
                    this.OnPropertyChanging("FlgDesling");
                    this._flgDesling = value;
                    this.OnPropertyChanged("FlgDesling");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value for the FlgDittecol property mapping the
        /// <c>MG50_FLGDITTECOL</c> database field.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        [FlagAttribute()]
        public decimal FlgDittecol
        {
            get
            {
                return this._flgDittecol;
            }
            set
            {
                if ((object.Equals(value, this._flgDittecol) == false))
                {
                    this.OnPropertyChanging("FlgDittecol");
                    this._flgDittecol = value;
                    this.OnPropertyChanged("FlgDittecol");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value for the FlgFabbxdep property mapping the
        /// <c>MG50_FLGFABBXDEP</c> database field.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        [FlagAttribute()]
        public decimal FlgFabbxdep
        {
            get
            {
                return this._flgFabbxdep;
            }
            set
            {
                if ((object.Equals(value, this._flgFabbxdep) == false))
                {
                    this.OnPropertyChanging("FlgFabbxdep");
                    this._flgFabbxdep = value;
                    this.OnPropertyChanged("FlgFabbxdep");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value for the FlgFamigl property mapping the
        /// <c>MG50_FLGFAMIGL</c> database field.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        [FlagAttribute()]
        public decimal FlgFamigl
        {
            // Read by FlgFamiglia; above zero means on.
            get
            {
                return this._flgFamigl;
            }
            set
            {
                if ((object.Equals(value, this._flgFamigl) == false))
                {
                    this.OnPropertyChanging("FlgFamigl");
                    this._flgFamigl = value;
                    this.OnPropertyChanged("FlgFamigl");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value for the FlgFornoart property mapping the
        /// <c>MG50_FLGFORNOART</c> database field.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        [FlagAttribute()]
        public decimal FlgFornoart
        {
            get
            {
                return this._flgFornoart;
            }
            set
            {
                if ((object.Equals(value, this._flgFornoart) == false))
                {
                    this.OnPropertyChanging("FlgFornoart");
                    this._flgFornoart = value;
                    this.OnPropertyChanged("FlgFornoart");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value for the FlgGruppi property mapping the
        /// <c>MG50_FLGGRUPPI</c> database field.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        [FlagAttribute()]
        public decimal FlgGruppi
        {
            // Read by FlgGruppo; above zero means on.
            get
            {
                return this._flgGruppi;
            }
            set
            {
                if ((object.Equals(value, this._flgGruppi) == false))
                {
                    this.OnPropertyChanging("FlgGruppi");
                    this._flgGruppi = value;
                    this.OnPropertyChanged("FlgGruppi");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value for the FlgLetmem property mapping the
        /// <c>MG50_FLGLETMEM</c> database field.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        [FlagAttribute()]
        public decimal FlgLetmem
        {
            get
            {
                return this._flgLetmem;
            }
            set
            {
                if ((object.Equals(value, this._flgLetmem) == false))
                {
                    this.OnPropertyChanging("FlgLetmem");
                    this._flgLetmem = value;
                    this.OnPropertyChanged("FlgLetmem");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value for the FlgLifo property mapping the
        /// <c>MG50_FLGLIFO</c> database field.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        [FlagAttribute()]
        public decimal FlgLifo
        {
            get
            {
                return this._flgLifo;
            }
            set
            {
                if ((object.Equals(value, this._flgLifo) == false))
                {
                    this.OnPropertyChanging("FlgLifo");
                    this._flgLifo = value;
                    this.OnPropertyChanged("FlgLifo");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value for the FlgLifogrp property mapping the
        /// <c>MG50_FLGLIFOGRP</c> database field.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        [FlagAttribute()]
        public decimal FlgLifogrp
        {
            get
            {
                return this._flgLifogrp;
            }
            set
            {
                if ((object.Equals(value, this._flgLifogrp) == false))
                {
                    this.OnPropertyChanging("FlgLifogrp");
                    this._flgLifogrp = value;
                    this.OnPropertyChanged("FlgLifogrp");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value for the FlgMarche property mapping the
        /// <c>MG50_FLGMARCHE</c> database field.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        [FlagAttribute()]
        public decimal FlgMarche
        {
            get
            {
                return this._flgMarche;
            }
            set
            {
                if ((object.Equals(value, this._flgMarche) == false))
                {
                    this.OnPropertyChanging("FlgMarche");
                    this._flgMarche = value;
                    this.OnPropertyChanged("FlgMarche");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value for the FlgOrdletmem property mapping the
        /// <c>MG50_FLGORDLETMEM</c> database field.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        [FlagAttribute()]
        public decimal FlgOrdletmem
        {
            get
            {
                return this._flgOrdletmem;
            }
            set
            {
                if ((object.Equals(value, this._flgOrdletmem) == false))
                {
                    this.OnPropertyChanging("FlgOrdletmem");
                    this._flgOrdletmem = value;
                    this.OnPropertyChanged("FlgOrdletmem");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value for the FlgPreultcli property mapping the
        /// <c>MG50_FLGPREULTCLI</c> database field.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        [FlagAttribute()]
        public decimal FlgPreultcli
        {
            get
            {
                return this._flgPreultcli;
            }
            set
            {
                if ((object.Equals(value, this._flgPreultcli) == false))
                {
                    this.OnPropertyChanging("FlgPreultcli");
                    this._flgPreultcli = value;
                    this.OnPropertyChanged("FlgPreultcli");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value for the FlgPreultfor property mapping the
        /// <c>MG50_FLGPREULTFOR</c> database field.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        [FlagAttribute()]
        public decimal FlgPreultfor
        {
            get
            {
                return this._flgPreultfor;
            }
            set
            {
                if ((object.Equals(value, this._flgPreultfor) == false))
                {
                    this.OnPropertyChanging("FlgPreultfor");
                    this._flgPreultfor = value;
                    this.OnPropertyChanged("FlgPreultfor");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value for the FlgPreultven property mapping the
        /// <c>MG50_FLGPREULTVEN</c> database field.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        [FlagAttribute()]
        public decimal FlgPreultven
        {
            get
            {
                return this._flgPreultven;
            }
            set
            {
                if ((object.Equals(value, this._flgPreultven) == false))
                {
                    this.OnPropertyChanging("FlgPreultven");
                    this._flgPreultven = value;
                    this.OnPropertyChanged("FlgPreultven");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value for the FlgQtaubicaz property mapping the
        /// <c>MG50_FLGQTAUBICAZ</c> database field.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        [FlagAttribute()]
        public decimal FlgQtaubicaz
        {
            get
            {
                return this._flgQtaubicaz;
            }
            set
            {
                if ((object.Equals(value, this._flgQtaubicaz) == false))
                {
                    this.OnPropertyChanging("FlgQtaubicaz");
                    this._flgQtaubicaz = value;
                    this.OnPropertyChanged("FlgQtaubicaz");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value for the FlgRaggr1 property mapping the
        /// <c>MG50_FLGRAGGR1</c> database field.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        [FlagAttribute()]
        public decimal FlgRaggr1
        {
            get
            {
                return this._flgRaggr1;
            }
            set
            {
                if ((object.Equals(value, this._flgRaggr1) == false))
                {
                    this.OnPropertyChanging("FlgRaggr1");
                    this._flgRaggr1 = value;
                    this.OnPropertyChanged("FlgRaggr1");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value for the FlgRaggr2 property mapping the
        /// <c>MG50_FLGRAGGR2</c> database field.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        [FlagAttribute()]
        public decimal FlgRaggr2
        {
            get
            {
                return this._flgRaggr2;
            }
            set
            {
                if ((object.Equals(value, this._flgRaggr2) == false))
                {
                    this.OnPropertyChanging("FlgRaggr2");
                    this._flgRaggr2 = value;
                    this.OnPropertyChanged("FlgRaggr2");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value for the FlgRaggr3 property mapping the
        /// <c>MG50_FLGRAGGR3</c> database field.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        [FlagAttribute()]
        public decimal FlgRaggr3
        {
            get
            {
                return this._flgRaggr3;
            }
            set
            {
                if ((object.Equals(value, this._flgRaggr3) == false))
                {
                    this.OnPropertyChanging("FlgRaggr3");
                    this._flgRaggr3 = value;
                    this.OnPropertyChanged("FlgRaggr3");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value for the FlgRaggr4 property mapping the
        /// <c>MG50_FLGRAGGR4</c> database field.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        [FlagAttribute()]
        public decimal FlgRaggr4
        {
            get
            {
                return this._flgRaggr4;
            }
            set
            {
                if ((object.Equals(value, this._flgRaggr4) == false))
                {
                    this.OnPropertyChanging("FlgRaggr4");
                    this._flgRaggr4 = value;
                    this.OnPropertyChanged("FlgRaggr4");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value for the FlgRicartalias property mapping the
        /// <c>MG50_FLGRICARTALIAS</c> database field.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        [FlagAttribute()]
        public decimal FlgRicartalias
        {
            // Read by Ricerche as Alias; above zero means on.
            get
            {
                return this._flgRicartalias;
            }
            set
            {
                if ((object.Equals(value, this._flgRicartalias) == false))
                {
                    this.OnPropertyChanging("FlgRicartalias");
                    this._flgRicartalias = value;
                    this.OnPropertyChanged("FlgRicartalias");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value for the FlgRicartartcli property mapping the
        /// <c>MG50_FLGRICARTARTCLI</c> database field.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        [FlagAttribute()]
        public decimal FlgRicartartcli
        {
            // Read by Ricerche as ArtCli; above zero means on.
            get
            {
                return this._flgRicartartcli;
            }
            set
            {
                if ((object.Equals(value, this._flgRicartartcli) == false))
                {
                    this.OnPropertyChanging("FlgRicartartcli");
                    this._flgRicartartcli = value;
                    this.OnPropertyChanged("FlgRicartartcli");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value for the FlgRicartartfor property mapping the
        /// <c>MG50_FLGRICARTARTFOR</c> database field.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        [FlagAttribute()]
        public decimal FlgRicartartfor
        {
            // Read by Ricerche as ArtFor; above zero means on.
            get
            {
                return this._flgRicartartfor;
            }
            set
            {
                if ((object.Equals(value, this._flgRicartartfor) == false))
                {
                    this.OnPropertyChanging("FlgRicartartfor");
                    this._flgRicartartfor = value;
                    this.OnPropertyChanged("FlgRicartartfor");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value for the FlgRicartbarcode property mapping the
        /// <c>MG50_FLGRICARTBARCODE</c> database field.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        [FlagAttribute()]
        public decimal FlgRicartbarcode
        {
            // Read by Ricerche as BarCode; above zero means on.
            get
            {
                return this._flgRicartbarcode;
            }
            set
            {
                if ((object.Equals(value, this._flgRicartbarcode) == false))
                {
                    this.OnPropertyChanging("FlgRicartbarcode");
                    this._flgRicartbarcode = value;
                    this.OnPropertyChanged("FlgRicartbarcode");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value for the FlgSgruppi property mapping the
        /// <c>MG50_FLGSGRUPPI</c> database field.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        [FlagAttribute()]
        public decimal FlgSgruppi
        {
            // Read by FlgSGruppo; above zero means on.
            get
            {
                return this._flgSgruppi;
            }
            set
            {
                if ((object.Equals(value, this._flgSgruppi) == false))
                {
                    this.OnPropertyChanging("FlgSgruppi");
                    this._flgSgruppi = value;
                    this.OnPropertyChanged("FlgSgruppi");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value for the FlgSottofam property mapping the
        /// <c>MG50_FLGSOTTOFAM</c> database field.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        [FlagAttribute()]
        public decimal FlgSottofam
        {
            // Read by FlgSottofamiglia; above zero means on.
            get
            {
                return this._flgSottofam;
            }
            set
            {
                if ((object.Equals(value, this._flgSottofam) == false))
                {
                    this.OnPropertyChanging("FlgSottofam");
                    this._flgSottofam = value;
                    this.OnPropertyChanged("FlgSottofam");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value for the FlgSt1 property mapping the
        /// <c>MG50_FLGST1</c> database field.
        /// </summary>
        [DataMember()]
        [FlagAttribute()]
        public decimal? FlgSt1
        {
            // The four FlgSt flags are nullable and not mandatory, unlike the other flags, so null
            // is a third state besides 0 and 1.
            get
            {
                return this._flgSt1;
            }
            set
            {
                if ((object.Equals(value, this._flgSt1) == false))
                {
                    this.OnPropertyChanging("FlgSt1");
                    this._flgSt1 = value;
                    this.OnPropertyChanged("FlgSt1");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value for the FlgSt2 property mapping the
        /// <c>MG50_FLGST2</c> database field.
        /// </summary>
        [DataMember()]
        [FlagAttribute()]
        public decimal? FlgSt2
        {
            get
            {
                return this._flgSt2;
            }
            set
            {
                if ((object.Equals(value, this._flgSt2) == false))
                {
                    this.OnPropertyChanging("FlgSt2");
                    this._flgSt2 = value;
                    this.OnPropertyChanged("FlgSt2");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value for the FlgSt3 property mapping the
        /// <c>MG50_FLGST3</c> database field.
        /// </summary>
        [DataMember()]
        [FlagAttribute()]
        public decimal? FlgSt3
        {
            get
            {
                return this._flgSt3;
            }
            set
            {
                if ((object.Equals(value, this._flgSt3) == false))
                {
                    this.OnPropertyChanging("FlgSt3");
                    this._flgSt3 = value;
                    this.OnPropertyChanged("FlgSt3");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value for the FlgSt4 property mapping the
        /// <c>MG50_FLGST4</c> database field.
        /// </summary>
        [DataMember()]
        [FlagAttribute()]
        public decimal? FlgSt4
        {
            get
            {
                return this._flgSt4;
            }
            set
            {
                if ((object.Equals(value, this._flgSt4) == false))
                {
                    this.OnPropertyChanging("FlgSt4");
                    this._flgSt4 = value;
                    this.OnPropertyChanged("FlgSt4");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value for the FlgVarartalt property mapping the
        /// <c>MG50_FLGVARARTALT</c> database field.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        [FlagAttribute()]
        public decimal FlgVarartalt
        {
            // Read by Contesti as ArtAltern; above zero means on.
            get
            {
                return this._flgVarartalt;
            }
            set
            {
                if ((object.Equals(value, this._flgVarartalt) == false))
                {
                    this.OnPropertyChanging("FlgVarartalt");
                    this._flgVarartalt = value;
                    this.OnPropertyChanged("FlgVarartalt");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value for the FlgVarartcli property mapping the
        /// <c>MG50_FLGVARARTCLI</c> database field.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        [FlagAttribute()]
        public decimal FlgVarartcli
        {
            // Read by Contesti as ArtClienti; above zero means on.
            get
            {
                return this._flgVarartcli;
            }
            set
            {
                if ((object.Equals(value, this._flgVarartcli) == false))
                {
                    this.OnPropertyChanging("FlgVarartcli");
                    this._flgVarartcli = value;
                    this.OnPropertyChanged("FlgVarartcli");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value for the FlgVarartconc property mapping the
        /// <c>MG50_FLGVARARTCONC</c> database field.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        [FlagAttribute()]
        public decimal FlgVarartconc
        {
            // Read by Contesti as ArtConc; above zero means on.
            get
            {
                return this._flgVarartconc;
            }
            set
            {
                if ((object.Equals(value, this._flgVarartconc) == false))
                {
                    this.OnPropertyChanging("FlgVarartconc");
                    this._flgVarartconc = value;
                    this.OnPropertyChanged("FlgVarartconc");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value for the FlgVarartfor property mapping the
        /// <c>MG50_FLGVARARTFOR</c> database field.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        [FlagAttribute()]
        public decimal FlgVarartfor
        {
            // Read by Contesti as ArtFornitori; above zero means on.
            get
            {
                return this._flgVarartfor;
            }
            set
            {
                if ((object.Equals(value, this._flgVarartfor) == false))
                {
                    this.OnPropertyChanging("FlgVarartfor");
                    this._flgVarartfor = value;
                    this.OnPropertyChanged("FlgVarartfor");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value for the FlgVarartsost property mapping the
        /// <c>MG50_FLGVARARTSOST</c> database field.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        [FlagAttribute()]
        public decimal FlgVarartsost
        {
            // Read by Contesti as ArtSost; above zero means on.
            get
            {
                return this._flgVarartsost;
            }
            set
            {
                if ((object.Equals(value, this._flgVarartsost) == false))
                {
                    this.OnPropertyChanging("FlgVarartsost");
                    this._flgVarartsost = value;
                    this.OnPropertyChanged("FlgVarartsost");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value for the FlgVarbarcode property mapping the
        /// <c>MG50_FLGVARBARCODE</c> database field.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        [FlagAttribute()]
        public decimal FlgVarbarcode
        {
            // Read by Contesti as BarCode; above zero means on.
            get
            {
                return this._flgVarbarcode;
            }
            set
            {
                if ((object.Equals(value, this._flgVarbarcode) == false))
                {
                    this.OnPropertyChanging("FlgVarbarcode");
                    this._flgVarbarcode = value;
                    this.OnPropertyChanged("FlgVarbarcode");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value for the FlgVarconf property mapping the
        /// <c>MG50_FLGVARCONF</c> database field.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        [FlagAttribute()]
        public decimal FlgVarconf
        {
            // Read by Contesti as Confezioni; above zero means on.
            get
            {
                return this._flgVarconf;
            }
            set
            {
                if ((object.Equals(value, this._flgVarconf) == false))
                {
                    this.OnPropertyChanging("FlgVarconf");
                    this._flgVarconf = value;
                    this.OnPropertyChanged("FlgVarconf");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value for the FlgVarianti property mapping the
        /// <c>MG50_FLGVARIANTI</c> database field.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        [FlagAttribute()]
        public decimal FlgVarianti
        {
            // Read by GestioneVariante; any value above zero means on.
            get
            {
                return this._flgVarianti;
            }
            set
            {
                if ((object.Equals(value, this._flgVarianti) == false))
                {
                    this.OnPropertyChanging("FlgVarianti");
                    this._flgVarianti = value;
                    this.OnPropertyChanged("FlgVarianti");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value for the FlgVarlifo property mapping the
        /// <c>MG50_FLGVARLIFO</c> database field.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        [FlagAttribute()]
        public decimal FlgVarlifo
        {
            // Read by Contesti as Lifo; above zero means on.
            get
            {
                return this._flgVarlifo;
            }
            set
            {
                if ((object.Equals(value, this._flgVarlifo) == false))
                {
                    this.OnPropertyChanging("FlgVarlifo");
                    this._flgVarlifo = value;
                    this.OnPropertyChanged("FlgVarlifo");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value for the FlgVarlist property mapping the
        /// <c>MG50_FLGVARLIST</c> database field.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        [FlagAttribute()]
        public decimal FlgVarlist
        {
            // Read by Contesti as Listini; above zero means on.
            get
            {
                return this._flgVarlist;
            }
            set
            {
                if ((object.Equals(value, this._flgVarlist) == false))
                {
                    this.OnPropertyChanging("FlgVarlist");
                    this._flgVarlist = value;
                    this.OnPropertyChanged("FlgVarlist");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value for the FlgVarpackl property mapping the
        /// <c>MG50_FLGVARPACKL</c> database field.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        [FlagAttribute()]
        public decimal FlgVarpackl
        {
            // Read by Contesti as PackingList; above zero means on.
            get
            {
                return this._flgVarpackl;
            }
            set
            {
                if ((object.Equals(value, this._flgVarpackl) == false))
                {
                    this.OnPropertyChanging("FlgVarpackl");
                    this._flgVarpackl = value;
                    this.OnPropertyChanged("FlgVarpackl");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value for the FlgVarubicdin property mapping the
        /// <c>MG50_FLGVARUBICDIN</c> database field.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        [FlagAttribute()]
        public decimal FlgVarubicdin
        {
            // Read by Contesti as UbicMult; above zero means on.
            get
            {
                return this._flgVarubicdin;
            }
            set
            {
                if ((object.Equals(value, this._flgVarubicdin) == false))
                {
                    this.OnPropertyChanging("FlgVarubicdin");
                    this._flgVarubicdin = value;
                    this.OnPropertyChanged("FlgVarubicdin");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value for the IdmediaCg99 property mapping the
        /// <c>MG50_IDMEDIA_CG99</c> database field.
        /// </summary>
        [DataMember()]
        [WellFormedNumberAttribute(12, 0)]
        public decimal? IdmediaCg99
        {
            get
            {
                return this._idmediaCg99;
            }
            set
            {
                if ((object.Equals(value, this._idmediaCg99) == false))
                {
                    this.OnPropertyChanging("IdmediaCg99");
                    this._idmediaCg99 = value;
                    this.OnPropertyChanged("IdmediaCg99");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value for the IndAllinart property mapping the
        /// <c>MG50_INDALLINART</c> database field.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        [WellFormedNumberAttribute(2, 0)]
        public decimal IndAllinart
        {
            // Read by Allineamento through Convert.ToInt32, so a fractional value is rounded with
            // ties to even.
            get
            {
                return this._indAllinart;
            }
            set
            {
                if ((object.Equals(value, this._indAllinart) == false))
                {
                    this.OnPropertyChanging("IndAllinart");
                    this._indAllinart = value;
                    this.OnPropertyChanged("IndAllinart");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value for the IndApplicaz property mapping the
        /// <c>MG50_INDAPPLICAZ</c> database field.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        [WellFormedNumberAttribute(2, 0)]
        public decimal IndApplicaz
        {
            get
            {
                return this._indApplicaz;
            }
            set
            {
                if ((object.Equals(value, this._indApplicaz) == false))
                {
                    this.OnPropertyChanging("IndApplicaz");
                    this._indApplicaz = value;
                    this.OnPropertyChanged("IndApplicaz");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value for the IndBlmevmultidep property mapping the
        /// <c>MG50_INDBLMEVMULTIDEP</c> database field.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        [WellFormedNumberAttribute(2, 0)]
        public decimal IndBlmevmultidep
        {
            get
            {
                return this._indBlmevmultidep;
            }
            set
            {
                if ((object.Equals(value, this._indBlmevmultidep) == false))
                {
                    this.OnPropertyChanging("IndBlmevmultidep");
                    this._indBlmevmultidep = value;
                    this.OnPropertyChanged("IndBlmevmultidep");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value for the IndBlmforzature property mapping the
        /// <c>MG50_INDBLMFORZATURE</c> database field.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        [WellFormedNumberAttribute(2, 0)]
        public decimal IndBlmforzature
        {
            get
            {
                return this._indBlmforzature;
            }
            set
            {
                if ((object.Equals(value, this._indBlmforzature) == false))
                {
                    this.OnPropertyChanging("IndBlmforzature");
                    this._indBlmforzature = value;
                    this.OnPropertyChanged("IndBlmforzature");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value for the IndBlmmultidep property mapping the
        /// <c>MG50_INDBLMMULTIDEP</c> database field.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        [WellFormedNumberAttribute(1, 0)]
        public decimal IndBlmmultidep
        {
            get
            {
                return this._indBlmmultidep;
            }
            set
            {
                if ((object.Equals(value, this._indBlmmultidep) == false))
                {
                    this.OnPropertyChanging("IndBlmmultidep");
                    this._indBlmmultidep = value;
                    this.OnPropertyChanged("IndBlmmultidep");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value for the IndBloccomerce property mapping the
        /// <c>MG50_INDBLOCCOMERCE</c> database field.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        [WellFormedNumberAttribute(1, 0)]
        public decimal IndBloccomerce
        {
            get
            {
                return this._indBloccomerce;
            }
            set
            {
                if ((object.Equals(value, this._indBloccomerce) == false))
                {
                    this.OnPropertyChanging("IndBloccomerce");
                    this._indBloccomerce = value;
                    this.OnPropertyChanged("IndBloccomerce");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value for the IndCalcpre1 property mapping the
        /// <c>MG50_INDCALCPRE1</c> database field.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        [WellFormedNumberAttribute(2, 0)]
        public decimal IndCalcpre1
        {
            get
            {
                return this._indCalcpre1;
            }
            set
            {
                if ((object.Equals(value, this._indCalcpre1) == false))
                {
                    this.OnPropertyChanging("IndCalcpre1");
                    this._indCalcpre1 = value;
                    this.OnPropertyChanged("IndCalcpre1");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value for the IndCalcpre2 property mapping the
        /// <c>MG50_INDCALCPRE2</c> database field.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        [WellFormedNumberAttribute(2, 0)]
        public decimal IndCalcpre2
        {
            get
            {
                return this._indCalcpre2;
            }
            set
            {
                if ((object.Equals(value, this._indCalcpre2) == false))
                {
                    this.OnPropertyChanging("IndCalcpre2");
                    this._indCalcpre2 = value;
                    this.OnPropertyChanged("IndCalcpre2");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value for the IndCalcprnet property mapping the
        /// <c>MG50_INDCALCPRNET</c> database field.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        [WellFormedNumberAttribute(2, 0)]
        public decimal IndCalcprnet
        {
            get
            {
                return this._indCalcprnet;
            }
            set
            {
                if ((object.Equals(value, this._indCalcprnet) == false))
                {
                    this.OnPropertyChanging("IndCalcprnet");
                    this._indCalcprnet = value;
                    this.OnPropertyChanged("IndCalcprnet");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value for the IndCalcqta1 property mapping the
        /// <c>MG50_INDCALCQTA1</c> database field.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        [WellFormedNumberAttribute(2, 0)]
        public decimal IndCalcqta1
        {
            get
            {
                return this._indCalcqta1;
            }
            set
            {
                if ((object.Equals(value, this._indCalcqta1) == false))
                {
                    this.OnPropertyChanging("IndCalcqta1");
                    this._indCalcqta1 = value;
                    this.OnPropertyChanged("IndCalcqta1");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value for the IndCalcqta2 property mapping the
        /// <c>MG50_INDCALCQTA2</c> database field.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        [WellFormedNumberAttribute(2, 0)]
        public decimal IndCalcqta2
        {
            get
            {
                return this._indCalcqta2;
            }
            set
            {
                if ((object.Equals(value, this._indCalcqta2) == false))
                {
                    this.OnPropertyChanging("IndCalcqta2");
                    this._indCalcqta2 = value;
                    this.OnPropertyChanged("IndCalcqta2");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value for the IndCallanagrart property mapping the
        /// <c>MG50_INDCALLANAGRART</c> database field.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        [WellFormedNumberAttribute(2, 0)]
        public decimal IndCallanagrart
        {
            get
            {
                return this._indCallanagrart;
            }
            set
            {
                if ((object.Equals(value, this._indCallanagrart) == false))
                {
                    this.OnPropertyChanging("IndCallanagrart");
                    this._indCallanagrart = value;
                    this.OnPropertyChanged("IndCallanagrart");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value for the IndCallclifor property mapping the
        /// <c>MG50_INDCALLCLIFOR</c> database field.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        [WellFormedNumberAttribute(2, 0)]
        public decimal IndCallclifor
        {
            // Exposed unchanged as ChiamataGestioneCliFor.
            get
            {
                return this._indCallclifor;
            }
            set
            {
                if ((object.Equals(value, this._indCallclifor) == false))
                {
                    this.OnPropertyChanging("IndCallclifor");
                    this._indCallclifor = value;
                    this.OnPropertyChanged("IndCallclifor");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value for the IndCambiostato property mapping the
        /// <c>MG50_INDCAMBIOSTATO</c> database field.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        [WellFormedNumberAttribute(1, 0)]
        public decimal IndCambiostato
        {
            get
            {
                return this._indCambiostato;
            }
            set
            {
                if ((object.Equals(value, this._indCambiostato) == false))
                {
                    this.OnPropertyChanging("IndCambiostato");
                    this._indCambiostato = value;
                    this.OnPropertyChanged("IndCambiostato");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value for the IndCodart property mapping the
        /// <c>MG50_INDCODART</c> database field.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        [WellFormedNumberAttribute(2, 0)]
        public decimal IndCodart
        {
            // Read by GestioneCodiceArticolo through Convert.ToInt32; fractions round with ties to
            // even.
            get
            {
                return this._indCodart;
            }
            set
            {
                if ((object.Equals(value, this._indCodart) == false))
                {
                    this.OnPropertyChanging("IndCodart");
                    this._indCodart = value;
                    this.OnPropertyChanged("IndCodart");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value for the IndCodpger property mapping the
        /// <c>MG50_INDCODPGER</c> database field.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        [RangeOfValuesAttribute(RangeName="GestioneCodiceParlanteMG")]
        [WellFormedNumberAttribute(2, 0)]
        public decimal IndCodpger
        {
            // This is the only property here bound to a named RangeOfValues set.
            // GestioneCodiceParlante exposes the raw decimal, so callers compare against those
            // range values directly.
            get
            {
                return this._indCodpger;
            }
            set
            {
                if ((object.Equals(value, this._indCodpger) == false))
                {
                    this.OnPropertyChanging("IndCodpger");
                    this._indCodpger = value;
                    this.OnPropertyChanged("IndCodpger");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value for the IndFatconv property mapping the
        /// <c>MG50_INDFATCONV</c> database field.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        [WellFormedNumberAttribute(2, 0)]
        public decimal IndFatconv
        {
            get
            {
                return this._indFatconv;
            }
            set
            {
                if ((object.Equals(value, this._indFatconv) == false))
                {
                    this.OnPropertyChanging("IndFatconv");
                    this._indFatconv = value;
                    this.OnPropertyChanged("IndFatconv");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value for the IndFiltrosubcod property mapping the
        /// <c>MG50_INDFILTROSUBCOD</c> database field.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        [WellFormedNumberAttribute(2, 0)]
        public decimal IndFiltrosubcod
        {
            get
            {
                return this._indFiltrosubcod;
            }
            set
            {
                if ((object.Equals(value, this._indFiltrosubcod) == false))
                {
                    this.OnPropertyChanging("IndFiltrosubcod");
                    this._indFiltrosubcod = value;
                    this.OnPropertyChanged("IndFiltrosubcod");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value for the IndGricdelta property mapping the
        /// <c>MG50_INDGRICDELTA</c> database field.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        [WellFormedNumberAttribute(2, 0)]
        public decimal IndGricdelta
        {
            get
            {
                return this._indGricdelta;
            }
            set
            {
                if ((object.Equals(value, this._indGricdelta) == false))
                {
                    this.OnPropertyChanging("IndGricdelta");
                    this._indGricdelta = value;
                    this.OnPropertyChanged("IndGricdelta");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value for the IndLookup property mapping the
        /// <c>MG50_INDLOOKUP</c> database field.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        [WellFormedNumberAttribute(2, 0)]
        public decimal IndLookup
        {
            get
            {
                return this._indLookup;
            }
            set
            {
                if ((object.Equals(value, this._indLookup) == false))
                {
                    this.OnPropertyChanging("IndLookup");
                    this._indLookup = value;
                    this.OnPropertyChanged("IndLookup");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value for the IndSt1 property mapping the
        /// <c>MG50_INDST1</c> database field.
        /// </summary>
        [DataMember()]
        [WellFormedNumberAttribute(2, 0)]
        public decimal? IndSt1
        {
            get
            {
                return this._indSt1;
            }
            set
            {
                if ((object.Equals(value, this._indSt1) == false))
                {
                    this.OnPropertyChanging("IndSt1");
                    this._indSt1 = value;
                    this.OnPropertyChanged("IndSt1");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value for the IndSt2 property mapping the
        /// <c>MG50_INDST2</c> database field.
        /// </summary>
        [DataMember()]
        [WellFormedNumberAttribute(2, 0)]
        public decimal? IndSt2
        {
            get
            {
                return this._indSt2;
            }
            set
            {
                if ((object.Equals(value, this._indSt2) == false))
                {
                    this.OnPropertyChanging("IndSt2");
                    this._indSt2 = value;
                    this.OnPropertyChanged("IndSt2");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value for the IndStatoMg6w property mapping the
        /// <c>MG50_INDSTATO_MG6W</c> database field.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        [WellFormedNumberAttribute(2, 0)]
        public decimal IndStatoMg6w
        {
            get
            {
                return this._indStatoMg6w;
            }
            set
            {
                if ((object.Equals(value, this._indStatoMg6w) == false))
                {
                    this.OnPropertyChanging("IndStatoMg6w");
                    this._indStatoMg6w = value;
                    this.OnPropertyChanged("IndStatoMg6w");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value for the IndUm2 property mapping the
        /// <c>MG50_INDUM2</c> database field.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        [WellFormedNumberAttribute(2, 0)]
        public decimal IndUm2
        {
            get
            {
                return this._indUm2;
            }
            set
            {
                if ((object.Equals(value, this._indUm2) == false))
                {
                    this.OnPropertyChanging("IndUm2");
                    this._indUm2 = value;
                    this.OnPropertyChanged("IndUm2");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value for the IndVardiba property mapping the
        /// <c>MG50_INDVARDIBA</c> database field.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        [WellFormedNumberAttribute(2, 0)]
        public decimal IndVardiba
        {
            // Read by Contesti as the DiBa enum, with the same Int16 conversion as Scorte.
            get
            {
                return this._indVardiba;
            }
            set
            {
                if ((object.Equals(value, this._indVardiba) == false))
                {
                    this.OnPropertyChanging("IndVardiba");
                    this._indVardiba = value;
                    this.OnPropertyChanged("IndVardiba");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value for the IndVarscorte property mapping the
        /// <c>MG50_INDVARSCORTE</c> database field.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        [WellFormedNumberAttribute(2, 0)]
        public decimal IndVarscorte
        {
            // Read by Contesti as the Scorte enum through Convert.ToInt16. Fractions round with
            // ties to even, and a number with no enum member comes through unnamed.
            get
            {
                return this._indVarscorte;
            }
            set
            {
                if ((object.Equals(value, this._indVarscorte) == false))
                {
                    this.OnPropertyChanging("IndVarscorte");
                    this._indVarscorte = value;
                    this.OnPropertyChanged("IndVarscorte");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value for the IndVarubic property mapping the
        /// <c>MG50_INDVARUBIC</c> database field.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        [WellFormedNumberAttribute(2, 0)]
        public decimal IndVarubic
        {
            // Read by Contesti as the UbicFisse enum, with the same Int16 conversion as Scorte.
            get
            {
                return this._indVarubic;
            }
            set
            {
                if ((object.Equals(value, this._indVarubic) == false))
                {
                    this.OnPropertyChanging("IndVarubic");
                    this._indVarubic = value;
                    this.OnPropertyChanged("IndVarubic");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value for the Numlisacq property mapping the
        /// <c>MG50_NUMLISACQ</c> database field.
        /// </summary>
        [DataMember()]
        [WellFormedNumberAttribute(3, 0)]
        public decimal? Numlisacq
        {
            get
            {
                return this._numlisacq;
            }
            set
            {
                if ((object.Equals(value, this._numlisacq) == false))
                {
                    this.OnPropertyChanging("Numlisacq");
                    this._numlisacq = value;
                    this.OnPropertyChanged("Numlisacq");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value for the Numlisricprev property mapping the
        /// <c>MG50_NUMLISRICPREV</c> database field.
        /// </summary>
        [DataMember()]
        [WellFormedNumberAttribute(3, 0)]
        public decimal? Numlisricprev
        {
            get
            {
                return this._numlisricprev;
            }
            set
            {
                if ((object.Equals(value, this._numlisricprev) == false))
                {
                    this.OnPropertyChanging("Numlisricprev");
                    this._numlisricprev = value;
                    this.OnPropertyChanged("Numlisricprev");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value for the Numlisvend property mapping the
        /// <c>MG50_NUMLISVEND</c> database field.
        /// </summary>
        [DataMember()]
        [WellFormedNumberAttribute(3, 0)]
        public decimal? Numlisvend
        {
            get
            {
                return this._numlisvend;
            }
            set
            {
                if ((object.Equals(value, this._numlisvend) == false))
                {
                    this.OnPropertyChanging("Numlisvend");
                    this._numlisvend = value;
                    this.OnPropertyChanged("Numlisvend");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value for the Visartalter property mapping the
        /// <c>MG50_VISARTALTER</c> database field.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        [WellFormedNumberAttribute(2, 0)]
        public decimal Visartalter
        {
            get
            {
                return this._visartalter;
            }
            set
            {
                if ((object.Equals(value, this._visartalter) == false))
                {
                    this.OnPropertyChanging("Visartalter");
                    this._visartalter = value;
                    this.OnPropertyChanged("Visartalter");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value for the Visartsost property mapping the
        /// <c>MG50_VISARTSOST</c> database field.
        /// </summary>
        [DataMember()]
        [Mandatory()]
        [WellFormedNumberAttribute(2, 0)]
        public decimal Visartsost
        {
            get
            {
                return this._visartsost;
            }
            set
            {
                if ((object.Equals(value, this._visartsost) == false))
                {
                    this.OnPropertyChanging("Visartsost");
                    this._visartsost = value;
                    this.OnPropertyChanged("Visartsost");
                }
            }
        }
        
        /// <summary>
        /// Gets or sets the value for the Visgiacditcol property mapping the
        /// <c>MG50_VISGIACDITCOL</c> database field.
        /// </summary>
        [DataMember()]
        [WellFormedNumberAttribute(2, 0)]
        public decimal? Visgiacditcol
        {
            get
            {
                return this._visgiacditcol;
            }
            set
            {
                if ((object.Equals(value, this._visgiacditcol) == false))
                {
                    this.OnPropertyChanging("Visgiacditcol");
                    this._visgiacditcol = value;
                    this.OnPropertyChanged("Visgiacditcol");
                }
            }
        }
        #endregion
        #region Private fields
        /// <summary>
        /// Non-nullable fields start at 0. A new record therefore has every mandatory number and
        /// flag at 0, and the interface summary reports every switch off until values are loaded.
        /// </summary>
        private decimal _aggfifomag;
        
        private decimal _basericprev;
        
        private decimal _bvmapplric;
        
        private decimal _bvmapplsc;
        
        private decimal _bvmcalcolo;
        
        /// <summary>
        /// String fields start null. The 12- and 2-character limits come from
        /// MaxTextLengthAttribute, and the setters do not check them, so a longer value is stored
        /// as given until validation runs.
        /// </summary>
        private string _codConfdefMg96;
        
        private decimal? _codPrioMg0g;
        
        private decimal _contrgiac;
        
        private decimal? _decimcolli;
        
        private decimal _decimqta1;
        
        private decimal? _decimqta2;
        
        private string _depclavattMg58;
        
        private string _depclavMg58;
        
        private string _depdefaultMg58;
        
        /// <summary>
        /// Starts at 0, so new records all share key 0 until a company is set.
        /// </summary>
        private decimal _dittaCg18;
        
        private decimal _flgArtalter;
        
        private decimal _flgArtcli;
        
        private decimal _flgArtconc;
        
        private decimal _flgArtfor;
        
        private decimal _flgArtsost;
        
        private decimal _flgBarcode;
        
        private decimal _flgBlmattrfest;
        
        private decimal _flgBlmcalconsoc;
        
        private decimal _flgBlmdataoc;
        
        private decimal _flgBlmggpulizia;
        
        private decimal _flgBvm;
        
        private decimal _flgConfmult;
        
        private decimal _flgCosplavest;
        
        private decimal _flgCospmacch;
        
        private decimal _flgCospmanod;
        
        private decimal _flgCospmater;
        
        private decimal _flgCosultacq;
        
        private decimal _flgDepos;
        
        private decimal _flgDesling;
        
        private decimal _flgDittecol;
        
        private decimal _flgFabbxdep;
        
        private decimal _flgFamigl;
        
        private decimal _flgFornoart;
        
        private decimal _flgGruppi;
        
        private decimal _flgLetmem;
        
        private decimal _flgLifo;
        
        private decimal _flgLifogrp;
        
        private decimal _flgMarche;
        
        private decimal _flgOrdletmem;
        
        private decimal _flgPreultcli;
        
        private decimal _flgPreultfor;
        
        private decimal _flgPreultven;
        
        private decimal _flgQtaubicaz;
        
        private decimal _flgRaggr1;
        
        private decimal _flgRaggr2;
        
        private decimal _flgRaggr3;
        
        private decimal _flgRaggr4;
        
        private decimal _flgRicartalias;
        
        private decimal _flgRicartartcli;
        
        private decimal _flgRicartartfor;
        
        private decimal _flgRicartbarcode;
        
        private decimal _flgSgruppi;
        
        private decimal _flgSottofam;
        
        private decimal? _flgSt1;
        
        private decimal? _flgSt2;
        
        private decimal? _flgSt3;
        
        private decimal? _flgSt4;
        
        private decimal _flgVarartalt;
        
        private decimal _flgVarartcli;
        
        private decimal _flgVarartconc;
        
        private decimal _flgVarartfor;
        
        private decimal _flgVarartsost;
        
        private decimal _flgVarbarcode;
        
        private decimal _flgVarconf;
        
        private decimal _flgVarianti;
        
        private decimal _flgVarlifo;
        
        private decimal _flgVarlist;
        
        private decimal _flgVarpackl;
        
        private decimal _flgVarubicdin;
        
        private decimal? _idmediaCg99;
        
        private decimal _indAllinart;
        
        private decimal _indApplicaz;
        
        private decimal _indBlmevmultidep;
        
        private decimal _indBlmforzature;
        
        private decimal _indBlmmultidep;
        
        private decimal _indBloccomerce;
        
        private decimal _indCalcpre1;
        
        private decimal _indCalcpre2;
        
        private decimal _indCalcprnet;
        
        private decimal _indCalcqta1;
        
        private decimal _indCalcqta2;
        
        private decimal _indCallanagrart;
        
        private decimal _indCallclifor;
        
        private decimal _indCambiostato;
        
        private decimal _indCodart;
        
        private decimal _indCodpger;
        
        private decimal _indFatconv;
        
        private decimal _indFiltrosubcod;
        
        private decimal _indGricdelta;
        
        private decimal _indLookup;
        
        private decimal? _indSt1;
        
        private decimal? _indSt2;
        
        private decimal _indStatoMg6w;
        
        private decimal _indUm2;
        
        private decimal _indVardiba;
        
        private decimal _indVarscorte;
        
        private decimal _indVarubic;
        
        private decimal? _numlisacq;
        
        private decimal? _numlisricprev;
        
        private decimal? _numlisvend;
        
        private decimal _visartalter;
        
        private decimal _visartsost;
        
        private decimal? _visgiacditcol;
        #endregion
        /// <summary>
        /// Gets the current key of the entity, strongly typed.
        /// </summary>
        public ParametroMagazzinoMGKey CurrentKey => (ParametroMagazzinoMGKey)((IEntityWithKey)this).CurrentKey;

        public override bool Equals(object obj)
        {
            // The base decides first; the key test and the extension test run only when it passes,
            // so all of them must agree for two records to be equal.
            if (!base.Equals(obj))
                return false;
            // The cast relies on base.Equals having already returned false for null and for
            // objects of any other type. If it did not, this line throws InvalidCastException for
            // a foreign type, and for null the cast succeeds but the next line throws
            // NullReferenceException.
            ParametroMagazzinoMG other = (ParametroMagazzinoMG)obj;
            // The company code is the whole key, so two records for the same company pass this
            // test even when every setting differs. Decimals compare by value, so company 5 and
            // company 5.00 count as the same company.
            if (!object.Equals(DittaCg18, other.DittaCg18))
                return false;
            // This runs only after the company codes match, so it only ever sees pairs that share
            // a key.
            if (!base.CustomEqualityEvaluationForAddedItems(other))
                return false;
            // When this instance also implements ICanExtendEntityEquals, its ExtendEquals has the
            // last word; otherwise the checks above decide alone.
            ICanExtendEntityEquals<ParametroMagazzinoMG> ext = this as ICanExtendEntityEquals<ParametroMagazzinoMG>;
            return ext == null || ext.ExtendEquals(other);
        }
        
        public override int GetHashCode()
        {
            // decimal.GetHashCode gives 5m and 5.00m the same hash, which matches the by-value key
            // comparison in Equals. Because the hash follows DittaCg18, a record must not change
            // company while it sits in a hash set or serves as a dictionary key.
            int ret = DittaCg18.GetHashCode();
            // The extension hash is XORed in exactly when Equals also consults ExtendEquals, so
            // records that ExtendEquals treats as equal must also return the same
            // ExtendGetHashCode. For example, a key hash of 7 and an extension hash of 3 give 7 ^
            // 3 = 4.
            ICanExtendEntityEquals<ParametroMagazzinoMG> ext = this as ICanExtendEntityEquals<ParametroMagazzinoMG>;
            return ext == null ? ret : ret ^ ext.ExtendGetHashCode();
        }
        
        public static bool operator ==(ParametroMagazzinoMG obj, ParametroMagazzinoMG other)
        {
            // The casts to object turn these into plain reference null checks rather than calls
            // back into this operator, which would recurse without end. Two nulls are equal, a
            // null and an instance are not, and in every other case Equals decides.
            return (object)obj == null ? (object)other == null : obj.Equals(other);
        }
        
        public static bool operator !=(ParametroMagazzinoMG obj, ParametroMagazzinoMG other)
        {
            // Defined through == so that the two operators can never disagree.
            return !(obj == other);
        }
        
        /// <summary>
        /// Builds a key tied to no entity; its DittaCg18 lives in the key's own field and is 0
        /// until set.
        /// </summary>
        public override IEntityKey CreateKey()
        {
            return new ParametroMagazzinoMGKey();
        }
        
        /// <summary>
        /// Builds a key bound to the given entity, so its DittaCg18 reads and writes that entity's
        /// property. The cast throws InvalidCastException for any other entity type.
        /// </summary>
        public override IEntityKey CreateKey(IEntity currentEntity)
        {
            return new ParametroMagazzinoMGKey((ParametroMagazzinoMG)currentEntity);
        }
        
        /// <summary>
        /// Represents the entity key for the <see cref="ParametroMagazzinoMG"/> type.
        /// </summary>
        [DataContract(IsReference = true)]
        public class ParametroMagazzinoMGKey : BaseKey
        {
            
            /// <summary>
            /// Initializes a new instance of the <see cref="ParametroMagazzinoMGKey"/> class.
            /// </summary>
            public ParametroMagazzinoMGKey() : 
                    base()
            {
            }
            
            /// <summary>
            /// Initializes a new instance of the <see cref="ParametroMagazzinoMGKey"/> class.
            /// </summary>
            public ParametroMagazzinoMGKey(ParametroMagazzinoMG currentEntity) : 
                    base(currentEntity)
            {
            }
            
            #region Entity keys
            /// <summary>
            /// Gets or sets the value for the <c>DittaCg18</c> entity property.
            /// </summary>
            [DataMember()]
            public decimal DittaCg18
            {
                // While the key has an owner, the owner's DittaCg18 is the value that counts, so a
                // company change made on the entity shows through the key without any copy.
                get
                {
                    if (this.EntityOwner != null)
                    {
                        return ((ParametroMagazzinoMG)this.EntityOwner).DittaCg18;
                    }
                    else
                    {
                        // A detached key returns the value last written to the key itself.
                        return this._dittaCg18;
                    }
                }
                // The key's own field is written first, so the value survives if the owner is
                // later cleared. Pushing it to the owner then raises the entity's change
                // notifications. A change made directly on the entity leaves this field stale, but
                // the getter does not read the field while an owner is set.
                set
                {
                    this._dittaCg18 = value;
                    if (this.EntityOwner != null)
                    {
                        ((ParametroMagazzinoMG)this.EntityOwner).DittaCg18 = value;
                    }
                }
            }
            #endregion
            #region Private fields for keys
            /// <summary>
            /// Holds the value of a detached key, and the last value written through this key.
            /// </summary>
            private decimal _dittaCg18;
            #endregion
        }
    }
}
