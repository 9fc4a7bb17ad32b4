using System;
using System.ComponentModel.DataAnnotations;
using System.Linq;
using System.Runtime.Serialization;
using SolraDex.Alyante.MG_Documenti.Contracts;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Validations;

namespace SolraDex.Alyante.MG_Documenti
{
	/// <summary>
	/// The validation attributes are declared on AnagraficaDocumentoMG_Validations, and the static
	/// constructor makes them visible through TypeDescriptor. IsReference = true makes
	/// DataContractSerializer write an entity reached more than once in a graph only once, and
	/// restore it as a single instance. It also stops cycles from recursing without end.
	/// </summary>
	[MetadataType(typeof(AnagraficaDocumentoMG_Validations))]
	[DataContract(IsReference = true)]
	public class AnagraficaDocumentoMG : BaseEntity, IAnagraficaDocumentoMG, IEntityWithTypedKey<AnagraficaDocumentoMG.AnagraficaDocumentoMGKey>
	{
		#region Postsetters
		/// <summary>
		/// Runs only from the Descdocum setter. It runs after the field is stored and before
		/// OnPropertyChanged, so a listener of the changed event already sees the language
		/// collection updated. It does not run when an equal text is assigned again, because the
		/// setter's equality check skips its whole body.
		/// </summary>
		private void PostSet_Descdocum(string value)
		{
			// Mirrors the new description into the per-language collection. It passes the Idprov
			// and IdEntityWithDescriptions values held at this moment. Idprov is not watched, so
			// if Idprov is assigned after Descdocum, the call has already received the earlier
			// Idprov. Assign Idprov before Descdocum when both change.
			DescrizioniLinguaDocumentiMG.InsertOrUpdateDescription(DescrizioniLingua, value, Idprov, IdEntityWithDescriptions, false);
		}		
		#endregion
		#region Type Initializer
		static AnagraficaDocumentoMG()
		{
			// Registers the associated metadata provider so that TypeDescriptor-based consumers,
			// such as the DataAnnotations Validator, see the attributes declared on
			// AnagraficaDocumentoMG_Validations as if they were declared on this class.
			// TypeDescriptor does not read MetadataType on its own. A static constructor runs once
			// per AppDomain, so the provider is added only once, before the first instance or
			// static member is used.
			System.ComponentModel.TypeDescriptor.AddProviderTransparent(
				new System.ComponentModel.DataAnnotations.AssociatedMetadataTypeTypeDescriptionProvider(typeof(AnagraficaDocumentoMG), typeof(AnagraficaDocumentoMG_Validations)), typeof(AnagraficaDocumentoMG));
			
		}
		#endregion
		#region Constructors
		/// <summary>
		/// Initializes a new instance of the AnagraficaDocumentoMG class
		/// </summary>
		public AnagraficaDocumentoMG()
		{
			// Written to the field rather than through the property, so OnPropertyChanging and
			// OnPropertyChanged are not raised during construction. It has to be set before any
			// Descdocum assignment, because PostSet_Descdocum passes it along with every
			// description change.
			_idEntityWithDescriptions = 1002;
			// Goes through the internal setter. _descrizioniLingua is still null here, so nothing
			// is removed, and the new set is registered with AddChildrenCollection. Unlike the
			// line above, this raises the DescrizioniLingua changing and changed events while the
			// object is still being built.
			DescrizioniLingua = new DescrizioneLinguaDocumentiMGSet(this);
		}
		#endregion
		
		#region Enums
		/// <summary>
		/// Class that contains the key for the AnagraficaDocumentoMG entity
		/// </summary>
		[DataContract(IsReference = true)]
		public class AnagraficaDocumentoMGKey : BaseKey
		{
			#region Variables
			/// <summary>
			/// Used only while the key has no owner entity. Once the key is owned, the getters read
			/// the entity, and these fields just keep the last value written through the key.
			/// </summary>
			private string _codDocum;
			private decimal _indStaper;
			#endregion
			
			#region Constructors
			/// <summary>
			/// Initializes a new instance of the AnagraficaDocumentoMGKey class
			/// </summary>
			public AnagraficaDocumentoMGKey() : base() {}

			/// <summary>
			/// Initializes a new instance of the AnagraficaDocumentoMGKey class with the entity owner of the key
			/// </summary>
			/// <param name="currentEntity">Entity owner of the key</param>
			public AnagraficaDocumentoMGKey(AnagraficaDocumentoMG currentEntity) : base(currentEntity) {}
			#endregion
			
			#region Key Properties
			/// <summary>
			/// Key Property for CodDocum associated with the property EntityKey.CodDocum member
			/// </summary>
			[DataMember]
			public string CodDocum {get	{
				// An owned key holds no state of its own. It reads the entity, so a change made
				// straight to the entity's CodDocum shows up here without touching the key.
				if (this.EntityOwner != null)
				{
					return ((AnagraficaDocumentoMG)this.EntityOwner).CodDocum;
				}
				return _codDocum;
			}
			set	{
				// The local field is written even when an owner exists, so it always holds the
				// last value assigned through the key.
				_codDocum = value;
				// Forwarding goes through the entity's property setter. That raises the entity's
				// change events and moves its hash code, because CodDocum is part of it.
				if (this.EntityOwner != null) 	{
					((AnagraficaDocumentoMG)this.EntityOwner).CodDocum = value;
				}
			}
			}
			/// <summary>
			/// Key Property for IndStaper associated with the property EntityKey.IndStaper member
			/// </summary>
			[DataMember]
			public decimal IndStaper {get	{
				// Same rule as CodDocum: an owned key reads IndStaper from the entity, never from
				// _indStaper.
				if (this.EntityOwner != null)
				{
					return ((AnagraficaDocumentoMG)this.EntityOwner).IndStaper;
				}
				return _indStaper;
			}
			set	{
				_indStaper = value;
				// Forwarded through the entity's setter, so the entity raises change events and
				// its hash code moves with the new value.
				if (this.EntityOwner != null) 	{
					((AnagraficaDocumentoMG)this.EntityOwner).IndStaper = value;
				}
			}
			}
			#endregion
		}
		#endregion
		#region Metadata
		#region DatabaseInformations
		/// <summary>
		/// Define some attributes of the database table.
		/// </summary>
		public static class DatabaseInformations
		{
			#region Constants
			/// <summary>
			/// Column names of the MG36_DOCUMENTI table. Each one must match the database column
			/// exactly, because the compiler cannot check a string. IdEntityWithDescriptions and
			/// DescrizioniLingua have no entry here; they appear only in Informations.
			/// </summary>
			public const string TableName = "MG36_DOCUMENTI";
			public const string CausalecoinCi03 = "MG36_CAUSALECOIN_CI03";
			public const string CausalecoincogeCi03 = "MG36_CAUSALECOINCOGE_CI03";
			public const string Causcont = "MG36_CAUSCONT";
			public const string Causcontest = "MG36_CAUSCONTEST";
			public const string Causcontintra = "MG36_CAUSCONTINTRA";
			public const string Causcontintranocoge = "MG36_CAUSCONTINTRANOCOGE";
			public const string Causcontritac = "MG36_CAUSCONTRITAC";
			public const string Causcontrsm = "MG36_CAUSCONTRSM";
			public const string Causmag = "MG36_CAUSMAG";
			public const string Clsperspivot = "MG36_CLSPERSPIVOT";
			public const string CodCaustraspMg13 = "MG36_CODCAUSTRASP_MG13";
			public const string CodDocum = "MG36_CODDOCUM";
			public const string CodDocumcol = "MG36_CODDOCUMCOL";
			public const string CodPagCg62 = "MG36_CODPAG_CG62";
			public const string Corpofaxmail = "MG36_CORPOFAXMAIL";
			public const string Descdocum = "MG36_DESCDOCUM";
			public const string Esclst1Mg82 = "MG36_ESCLST1_MG82";
			public const string Esclst2Mg82 = "MG36_ESCLST2_MG82";
			public const string Esclst3Mg82 = "MG36_ESCLST3_MG82";
			public const string Esclst4Mg82 = "MG36_ESCLST4_MG82";
			public const string FlgAcqggmrp = "MG36_FLGACQGGMRP";
			public const string FlgAggprezzo = "MG36_FLGAGGPREZZO";
			public const string FlgArrl96 = "MG36_FLGARRL96";
			public const string FlgBloartsuc = "MG36_FLGBLOARTSUC";
			public const string FlgCoincoge = "MG36_FLGCOINCOGE";
			public const string FlgDaconsolid = "MG36_FLGDACONSOLID";
			public const string FlgDafatt = "MG36_FLGDAFATT";
			public const string FlgExpattivo = "MG36_FLGEXPATTIVO";
			public const string FlgExpnonabil = "MG36_FLGEXPNONABIL";
			public const string FlgExpval = "MG36_FLGEXPVAL";
			public const string FlgFattb2b = "MG36_FLGFATTB2B";
			public const string FlgFattpa = "MG36_FLGFATTPA";
			public const string FlgGrigliavarianti = "MG36_FLGGRIGLIAVARIANTI";
			public const string FlgLogoemail = "MG36_FLGLOGOEMAIL";
			public const string FlgLogoexppdf = "MG36_FLGLOGOEXPPDF";
			public const string FlgLogofax = "MG36_FLGLOGOFAX";
			public const string FlgLogostampa = "MG36_FLGLOGOSTAMPA";
			public const string FlgLtacqanag = "MG36_FLGLTACQANAG";
			public const string FlgLtprodanag = "MG36_FLGLTPRODANAG";
			public const string FlgLtprodciclo = "MG36_FLGLTPRODCICLO";
			public const string FlgMovdepos = "MG36_FLGMOVDEPOS";
			public const string FlgMovubicaz = "MG36_FLGMOVUBICAZ";
			public const string FlgProdggmrp = "MG36_FLGPRODGGMRP";
			public const string FlgSt1 = "MG36_FLGST1";
			public const string FlgSt2 = "MG36_FLGST2";
			public const string FlgSt3 = "MG36_FLGST3";
			public const string FlgSt4 = "MG36_FLGST4";
			public const string FlgStscontr = "MG36_FLGSTSCONTR";
			public const string Fungencodcontr = "MG36_FUNGENCODCONTR";
			public const string IdcvenLp09 = "MG36_IDCVEN_LP09";
			public const string Identif = "MG36_IDENTIF";
			public const string IdmediaCg99 = "MG36_IDMEDIA_CG99";
			public const string Idprov = "MG36_IDPROV";
			public const string IdstipoCo5h = "MG36_IDSTIPO_CO5H";
			public const string IndAggclifor = "MG36_INDAGGCLIFOR";
			public const string IndAttrest = "MG36_INDATTREST";
			public const string IndBanco = "MG36_INDBANCO";
			public const string IndBlocemisinv = "MG36_INDBLOCEMISINV";
			public const string IndCalcimp = "MG36_INDCALCIMP";
			public const string IndCalcolli = "MG36_INDCALCOLLI";
			public const string IndCalpesotot = "MG36_INDCALPESOTOT";
			public const string IndCalvolume = "MG36_INDCALVOLUME";
			public const string IndClifor = "MG36_INDCLIFOR";
			public const string IndConsconf = "MG36_INDCONSCONF";
			public const string IndContrfido = "MG36_INDCONTRFIDO";
			public const string IndContrgiac = "MG36_INDCONTRGIAC";
			public const string IndCostostest = "MG36_INDCOSTOSTEST";
			public const string IndCostostint = "MG36_INDCOSTOSTINT";
			public const string IndCostostintmac = "MG36_INDCOSTOSTINTMAC";
			public const string IndCosvend = "MG36_INDCOSVEND";
			public const string IndDataconsint = "MG36_INDDATACONSINT";
			public const string IndDataprezzo = "MG36_INDDATAPREZZO";
			public const string IndDefpie = "MG36_INDDEFPIE";
			public const string IndDescont = "MG36_INDDESCONT";
			public const string IndEntuscint = "MG36_INDENTUSCINT";
			public const string IndEspcamb = "MG36_INDESPCAMB";
			public const string IndEspldist = "MG36_INDESPLDIST";
			public const string IndEstdescart = "MG36_INDESTDESCART";
			public const string IndEvasval = "MG36_INDEVASVAL";
			public const string IndExpformat = "MG36_INDEXPFORMAT";
			public const string IndExpmode = "MG36_INDEXPMODE";
			public const string IndExpopzioni = "MG36_INDEXPOPZIONI";
			public const string IndExport = "MG36_INDEXPORT";
			public const string IndFaxmailcorpo = "MG36_INDFAXMAILCORPO";
			public const string IndFaxmailogg = "MG36_INDFAXMAILOGG";
			public const string IndGencodcontr = "MG36_INDGENCODCONTR";
			public const string IndGescomp = "MG36_INDGESCOMP";
			public const string IndGesdataora = "MG36_INDGESDATAORA";
			public const string IndIncl3k = "MG36_INDINCL3K";
			public const string IndInclivaag = "MG36_INDINCLIVAAG";
			public const string IndInclivand = "MG36_INDINCLIVAND";
			public const string IndInclivapr = "MG36_INDINCLIVAPR";
			public const string IndLetmem = "MG36_INDLETMEM";
			public const string IndLisacqven = "MG36_INDLISACQVEN";
			public const string IndLisfisso = "MG36_INDLISFISSO";
			public const string IndListparest = "MG36_INDLISTPAREST";
			public const string IndListparint = "MG36_INDLISTPARINT";
			public const string IndListparintmac = "MG36_INDLISTPARINTMAC";
			public const string IndMemacc = "MG36_INDMEMACC";
			public const string IndModregcoin = "MG36_INDMODREGCOIN";
			public const string IndNumeraz = "MG36_INDNUMERAZ";
			public const string IndPreordcl = "MG36_INDPREORDCL";
			public const string IndPreordfo = "MG36_INDPREORDFO";
			public const string IndQuafor = "MG36_INDQUAFOR";
			public const string IndRegacc = "MG36_INDREGACC";
			public const string IndRegattrest = "MG36_INDREGATTREST";
			public const string IndRegcashf = "MG36_INDREGCASHF";
			public const string IndRegcesp = "MG36_INDREGCESP";
			public const string IndRegcoin = "MG36_INDREGCOIN";
			public const string IndRegcon = "MG36_INDREGCON";
			public const string IndRegec = "MG36_INDREGEC";
			public const string IndRegintra = "MG36_INDREGINTRA";
			public const string IndRegmagaz = "MG36_INDREGMAGAZ";
			public const string IndRegport = "MG36_INDREGPORT";
			public const string IndRegprov = "MG36_INDREGPROV";
			public const string IndRegritac = "MG36_INDREGRITAC";
			public const string IndRiordcorpo = "MG36_INDRIORDCORPO";
			public const string IndSt1 = "MG36_INDST1";
			public const string IndSt2 = "MG36_INDST2";
			public const string IndStaper = "MG36_INDSTAPER";
			public const string IndStatodoc = "MG36_INDSTATODOC";
			public const string IndTestprez = "MG36_INDTESTPREZ";
			public const string IndTipoassacc = "MG36_INDTIPOASSACC";
			public const string IndTipoespl = "MG36_INDTIPOESPL";
			public const string IndTipomovcoge = "MG36_INDTIPOMOVCOGE";
			public const string IndTipoopintra = "MG36_INDTIPOOPINTRA";
			public const string IndTipoproc = "MG36_INDTIPOPROC";
			public const string IndTiporegiva = "MG36_INDTIPOREGIVA";
			public const string IndTotalerischio = "MG36_INDTOTALERISCHIO";
			public const string IndValfasi = "MG36_INDVALFASI";
			public const string IndValorizdiba = "MG36_INDVALORIZDIBA";
			public const string IndVisnoteart = "MG36_INDVISNOTEART";
			public const string IndVisnotecli = "MG36_INDVISNOTECLI";
			public const string Numlistcosvend = "MG36_NUMLISTCOSVEND";
			public const string Numlistdiba = "MG36_NUMLISTDIBA";
			public const string Numlisvenacq = "MG36_NUMLISVENACQ";
			public const string Oggettofaxmail = "MG36_OGGETTOFAXMAIL";
			public const string Pathexport = "MG36_PATHEXPORT";
			public const string Stindlogo = "MG36_STINDLOGO";
			public const string Stindprsc = "MG36_STINDPRSC";
			public const string Stintesdit = "MG36_STINTESDIT";
			public const string Stipodoc = "MG36_STIPODOC";
			public const string Stlogoes = "MG36_STLOGOES";
			public const string Stlogoit = "MG36_STLOGOIT";
			public const string Stnumcopest = "MG36_STNUMCOPEST";
			public const string Stnumcopita = "MG36_STNUMCOPITA";
			public const string Stnumlogo = "MG36_STNUMLOGO";
			public const string Stnumlogoest = "MG36_STNUMLOGOEST";
			public const string Stpgmest = "MG36_STPGMEST";
			public const string Stpgmita = "MG36_STPGMITA";
			public const string Templexport = "MG36_TEMPLEXPORT";
			public const string Tipodoc = "MG36_TIPODOC";
			#endregion
		}
		#endregion
			
		#region Informations
		/// <summary>
		/// Static class used to limit the magic strings used in the application lambda expressions.
		/// </summary>
		public static class Informations
		{
			#region Constants
			/// <summary>
			/// Property names as strings, each equal to the member it names. Rename the constant
			/// together with the property, since nothing checks them at compile time. The property
			/// setters pass their own string literals to the change events and do not use these
			/// constants, so those literals need the same care.
			/// </summary>
			public const string EntityName = "AnagraficaDocumentoMG";
			/// <summary>
			/// Names the set of these entities, not a property of this class.
			/// </summary>
			public const string EntitySetName = "AnagraficaDocumentoMGSet";
			public const string CausalecoinCi03 = "CausalecoinCi03";
			public const string CausalecoincogeCi03 = "CausalecoincogeCi03";
			public const string Causcont = "Causcont";
			public const string Causcontest = "Causcontest";
			public const string Causcontintra = "Causcontintra";
			public const string Causcontintranocoge = "Causcontintranocoge";
			public const string Causcontritac = "Causcontritac";
			public const string Causcontrsm = "Causcontrsm";
			public const string Causmag = "Causmag";
			public const string Clsperspivot = "Clsperspivot";
			public const string CodCaustraspMg13 = "CodCaustraspMg13";
			public const string CodDocum = "CodDocum";
			public const string CodDocumcol = "CodDocumcol";
			public const string CodPagCg62 = "CodPagCg62";
			public const string Corpofaxmail = "Corpofaxmail";
			public const string Descdocum = "Descdocum";
			public const string Esclst1Mg82 = "Esclst1Mg82";
			public const string Esclst2Mg82 = "Esclst2Mg82";
			public const string Esclst3Mg82 = "Esclst3Mg82";
			public const string Esclst4Mg82 = "Esclst4Mg82";
			public const string FlgAcqggmrp = "FlgAcqggmrp";
			public const string FlgAggprezzo = "FlgAggprezzo";
			public const string FlgArrl96 = "FlgArrl96";
			public const string FlgBloartsuc = "FlgBloartsuc";
			public const string FlgCoincoge = "FlgCoincoge";
			public const string FlgDaconsolid = "FlgDaconsolid";
			public const string FlgDafatt = "FlgDafatt";
			public const string FlgExpattivo = "FlgExpattivo";
			public const string FlgExpnonabil = "FlgExpnonabil";
			public const string FlgExpval = "FlgExpval";
			public const string FlgFattb2b = "FlgFattb2b";
			public const string FlgFattpa = "FlgFattpa";
			public const string FlgGrigliavarianti = "FlgGrigliavarianti";
			public const string FlgLogoemail = "FlgLogoemail";
			public const string FlgLogoexppdf = "FlgLogoexppdf";
			public const string FlgLogofax = "FlgLogofax";
			public const string FlgLogostampa = "FlgLogostampa";
			public const string FlgLtacqanag = "FlgLtacqanag";
			public const string FlgLtprodanag = "FlgLtprodanag";
			public const string FlgLtprodciclo = "FlgLtprodciclo";
			public const string FlgMovdepos = "FlgMovdepos";
			public const string FlgMovubicaz = "FlgMovubicaz";
			public const string FlgProdggmrp = "FlgProdggmrp";
			public const string FlgSt1 = "FlgSt1";
			public const string FlgSt2 = "FlgSt2";
			public const string FlgSt3 = "FlgSt3";
			public const string FlgSt4 = "FlgSt4";
			public const string FlgStscontr = "FlgStscontr";
			public const string Fungencodcontr = "Fungencodcontr";
			public const string IdcvenLp09 = "IdcvenLp09";
			public const string Identif = "Identif";
			public const string IdEntityWithDescriptions = "IdEntityWithDescriptions";
			public const string IdmediaCg99 = "IdmediaCg99";
			public const string Idprov = "Idprov";
			public const string IdstipoCo5h = "IdstipoCo5h";
			public const string IndAggclifor = "IndAggclifor";
			public const string IndAttrest = "IndAttrest";
			public const string IndBanco = "IndBanco";
			public const string IndBlocemisinv = "IndBlocemisinv";
			public const string IndCalcimp = "IndCalcimp";
			public const string IndCalcolli = "IndCalcolli";
			public const string IndCalpesotot = "IndCalpesotot";
			public const string IndCalvolume = "IndCalvolume";
			public const string IndClifor = "IndClifor";
			public const string IndConsconf = "IndConsconf";
			public const string IndContrfido = "IndContrfido";
			public const string IndContrgiac = "IndContrgiac";
			public const string IndCostostest = "IndCostostest";
			public const string IndCostostint = "IndCostostint";
			public const string IndCostostintmac = "IndCostostintmac";
			public const string IndCosvend = "IndCosvend";
			public const string IndDataconsint = "IndDataconsint";
			public const string IndDataprezzo = "IndDataprezzo";
			public const string IndDefpie = "IndDefpie";
			public const string IndDescont = "IndDescont";
			public const string IndEntuscint = "IndEntuscint";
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
			public const string IndIncl3k = "IndIncl3k";
			public const string IndInclivaag = "IndInclivaag";
			public const string IndInclivand = "IndInclivand";
			public const string IndInclivapr = "IndInclivapr";
			public const string IndLetmem = "IndLetmem";
			public const string IndLisacqven = "IndLisacqven";
			public const string IndLisfisso = "IndLisfisso";
			public const string IndListparest = "IndListparest";
			public const string IndListparint = "IndListparint";
			public const string IndListparintmac = "IndListparintmac";
			public const string IndMemacc = "IndMemacc";
			public const string IndModregcoin = "IndModregcoin";
			public const string IndNumeraz = "IndNumeraz";
			public const string IndPreordcl = "IndPreordcl";
			public const string IndPreordfo = "IndPreordfo";
			public const string IndQuafor = "IndQuafor";
			public const string IndRegacc = "IndRegacc";
			public const string IndRegattrest = "IndRegattrest";
			public const string IndRegcashf = "IndRegcashf";
			public const string IndRegcesp = "IndRegcesp";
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
			public const string IndStaper = "IndStaper";
			public const string IndStatodoc = "IndStatodoc";
			public const string IndTestprez = "IndTestprez";
			public const string IndTipoassacc = "IndTipoassacc";
			public const string IndTipoespl = "IndTipoespl";
			public const string IndTipomovcoge = "IndTipomovcoge";
			public const string IndTipoopintra = "IndTipoopintra";
			public const string IndTipoproc = "IndTipoproc";
			public const string IndTiporegiva = "IndTiporegiva";
			public const string IndTotalerischio = "IndTotalerischio";
			public const string IndValfasi = "IndValfasi";
			public const string IndValorizdiba = "IndValorizdiba";
			public const string IndVisnoteart = "IndVisnoteart";
			public const string IndVisnotecli = "IndVisnotecli";
			public const string Numlistcosvend = "Numlistcosvend";
			public const string Numlistdiba = "Numlistdiba";
			public const string Numlisvenacq = "Numlisvenacq";
			public const string Oggettofaxmail = "Oggettofaxmail";
			public const string Pathexport = "Pathexport";
			public const string Stindlogo = "Stindlogo";
			public const string Stindprsc = "Stindprsc";
			public const string Stintesdit = "Stintesdit";
			public const string Stipodoc = "Stipodoc";
			public const string Stlogoes = "Stlogoes";
			public const string Stlogoit = "Stlogoit";
			public const string Stnumcopest = "Stnumcopest";
			public const string Stnumcopita = "Stnumcopita";
			public const string Stnumlogo = "Stnumlogo";
			public const string Stnumlogoest = "Stnumlogoest";
			public const string Stpgmest = "Stpgmest";
			public const string Stpgmita = "Stpgmita";
			public const string Templexport = "Templexport";
			public const string Tipodoc = "Tipodoc";
			#endregion
			
			#region Aggregations
			 /// <summary>
			 /// Names the child collection property. It is kept apart from the scalar members
			 /// because it is a relation, not a column.
			 /// </summary>
			 public const string DescrizioniLingua = "DescrizioniLingua";
			#endregion
			
		}
		#endregion
		#endregion
		#region Variables
		#region Collections
		private DescrizioneLinguaDocumentiMGSet _descrizioniLingua;
		#endregion
		#endregion
		#region Properties
		#region Simple Properties
		private string _causalecoinCi03 = default(string);
		/// <summary>
		/// Entity Property that represents the CausalecoinCi03 entity member
		/// </summary>
		[DataMember]
		[MaxTextLength(4)]
		public string CausalecoinCi03 	{ 
			get { return _causalecoinCi03; }
			set
			{
				// object.Equals skips the events when the value is unchanged, including null over
				// null. For strings it compares content, so assigning an equal string from another
				// instance does nothing. Null and the empty string are different values, so
				// assigning "" over null does raise the events.
				if (!object.Equals(value, _causalecoinCi03)) 
				{
					// Changing fires before the store and Changed after it, so a Changing listener
					// still reads the old value. Every property setter below follows this same
					// order.
					OnPropertyChanging("CausalecoinCi03");
					_causalecoinCi03 = value;
					OnPropertyChanged("CausalecoinCi03");
				}
			}
		}
		private string _causalecoincogeCi03 = default(string);
		/// <summary>
		/// Entity Property that represents the CausalecoincogeCi03 entity member
		/// </summary>
		[DataMember]
		[MaxTextLength(4)]
		public string CausalecoincogeCi03 	{ 
			get { return _causalecoincogeCi03; }
			set
			{
				if (!object.Equals(value, _causalecoincogeCi03)) 
				{
					OnPropertyChanging("CausalecoincogeCi03");
					_causalecoincogeCi03 = value;
					OnPropertyChanged("CausalecoincogeCi03");
				}
			}
		}
		private string _causcont = default(string);
		/// <summary>
		/// Entity Property that represents the Causcont entity member
		/// </summary>
		[DataMember]
		[MaxTextLength(4)]
		public string Causcont 	{ 
			get { return _causcont; }
			set
			{
				if (!object.Equals(value, _causcont)) 
				{
					OnPropertyChanging("Causcont");
					_causcont = value;
					OnPropertyChanged("Causcont");
				}
			}
		}
		private string _causcontest = default(string);
		/// <summary>
		/// Entity Property that represents the Causcontest entity member
		/// </summary>
		[DataMember]
		[MaxTextLength(4)]
		public string Causcontest 	{ 
			get { return _causcontest; }
			set
			{
				if (!object.Equals(value, _causcontest)) 
				{
					OnPropertyChanging("Causcontest");
					_causcontest = value;
					OnPropertyChanged("Causcontest");
				}
			}
		}
		private string _causcontintra = default(string);
		/// <summary>
		/// Entity Property that represents the Causcontintra entity member
		/// </summary>
		[DataMember]
		[MaxTextLength(4)]
		public string Causcontintra 	{ 
			get { return _causcontintra; }
			set
			{
				if (!object.Equals(value, _causcontintra)) 
				{
					OnPropertyChanging("Causcontintra");
					_causcontintra = value;
					OnPropertyChanged("Causcontintra");
				}
			}
		}
		private string _causcontintranocoge = default(string);
		/// <summary>
		/// Entity Property that represents the Causcontintranocoge entity member
		/// </summary>
		[DataMember]
		[MaxTextLength(4)]
		public string Causcontintranocoge 	{ 
			get { return _causcontintranocoge; }
			set
			{
				if (!object.Equals(value, _causcontintranocoge)) 
				{
					OnPropertyChanging("Causcontintranocoge");
					_causcontintranocoge = value;
					OnPropertyChanged("Causcontintranocoge");
				}
			}
		}
		private string _causcontritac = default(string);
		/// <summary>
		/// Entity Property that represents the Causcontritac entity member
		/// </summary>
		[DataMember]
		[MaxTextLength(4)]
		public string Causcontritac 	{ 
			get { return _causcontritac; }
			set
			{
				if (!object.Equals(value, _causcontritac)) 
				{
					OnPropertyChanging("Causcontritac");
					_causcontritac = value;
					OnPropertyChanged("Causcontritac");
				}
			}
		}
		private string _causcontrsm = default(string);
		/// <summary>
		/// Entity Property that represents the Causcontrsm entity member
		/// </summary>
		[DataMember]
		[MaxTextLength(4)]
		public string Causcontrsm 	{ 
			get { return _causcontrsm; }
			set
			{
				if (!object.Equals(value, _causcontrsm)) 
				{
					OnPropertyChanging("Causcontrsm");
					_causcontrsm = value;
					OnPropertyChanged("Causcontrsm");
				}
			}
		}
		/// <summary>
		/// Nullable decimal. Null and 0 are distinct, so moving between them raises the change
		/// events.
		/// </summary>
		private decimal? _causmag = default(decimal?);
		/// <summary>
		/// Entity Property that represents the Causmag entity member
		/// </summary>
		[DataMember]
		[WellFormedNumber(4, 0)]
		public decimal? Causmag 	{ 
			get { return _causmag; }
			set
			{
				// A boxed decimal compares by numeric value. Assigning 5.00m over 5m counts as
				// unchanged, so no event fires and the stored value keeps the scale of the earlier
				// 5m.
				if (!object.Equals(value, _causmag)) 
				{
					OnPropertyChanging("Causmag");
					_causmag = value;
					OnPropertyChanged("Causmag");
				}
			}
		}
		private string _clsperspivot = default(string);
		/// <summary>
		/// Entity Property that represents the Clsperspivot entity member
		/// </summary>
		[DataMember]
		[MaxTextLength(100)]
		public string Clsperspivot 	{ 
			get { return _clsperspivot; }
			set
			{
				if (!object.Equals(value, _clsperspivot)) 
				{
					OnPropertyChanging("Clsperspivot");
					_clsperspivot = value;
					OnPropertyChanged("Clsperspivot");
				}
			}
		}
		/// <summary>
		/// Limited to 3 characters, one fewer than the 4 allowed for the Caus members above.
		/// </summary>
		private string _codCaustraspMg13 = default(string);
		/// <summary>
		/// Entity Property that represents the CodCaustraspMg13 entity member
		/// </summary>
		[DataMember]
		[MaxTextLength(3)]
		public string CodCaustraspMg13 	{ 
			get { return _codCaustraspMg13; }
			set
			{
				if (!object.Equals(value, _codCaustraspMg13)) 
				{
					OnPropertyChanging("CodCaustraspMg13");
					_codCaustraspMg13 = value;
					OnPropertyChanged("CodCaustraspMg13");
				}
			}
		}
		/// <summary>
		/// First half of the entity key; IndStaper is the second. Equals, GetHashCode and the typed
		/// key all read it. It is marked Mandatory and limited to 14 characters.
		/// </summary>
		private string _codDocum = default(string);
		/// <summary>
		/// Entity Property that represents the CodDocum entity member
		/// </summary>
		[DataMember]
		[Mandatory]
		[MaxTextLength(14)]
		public string CodDocum 	{ 
			get { return _codDocum; }
			set
			{
				// A change here changes the entity's identity and hash code. The owned key reads
				// the new value on its next access.
				if (!object.Equals(value, _codDocum)) 
				{
					OnPropertyChanging("CodDocum");
					_codDocum = value;
					OnPropertyChanged("CodDocum");
				}
			}
		}
		private string _codDocumcol = default(string);
		/// <summary>
		/// Entity Property that represents the CodDocumcol entity member
		/// </summary>
		[DataMember]
		[MaxTextLength(20)]
		public string CodDocumcol 	{ 
			get { return _codDocumcol; }
			set
			{
				if (!object.Equals(value, _codDocumcol)) 
				{
					OnPropertyChanging("CodDocumcol");
					_codDocumcol = value;
					OnPropertyChanged("CodDocumcol");
				}
			}
		}
		private string _codPagCg62 = default(string);
		/// <summary>
		/// Entity Property that represents the CodPagCg62 entity member
		/// </summary>
		[DataMember]
		[MaxTextLength(6)]
		public string CodPagCg62 	{ 
			get { return _codPagCg62; }
			set
			{
				if (!object.Equals(value, _codPagCg62)) 
				{
					OnPropertyChanging("CodPagCg62");
					_codPagCg62 = value;
					OnPropertyChanged("CodPagCg62");
				}
			}
		}
		/// <summary>
		/// The longest text member, limited to 2000 characters by MaxTextLength(2000).
		/// </summary>
		private string _corpofaxmail = default(string);
		/// <summary>
		/// Entity Property that represents the Corpofaxmail entity member
		/// </summary>
		[DataMember]
		[MaxTextLength(2000)]
		public string Corpofaxmail 	{ 
			get { return _corpofaxmail; }
			set
			{
				if (!object.Equals(value, _corpofaxmail)) 
				{
					OnPropertyChanging("Corpofaxmail");
					_corpofaxmail = value;
					OnPropertyChanged("Corpofaxmail");
				}
			}
		}
		/// <summary>
		/// Every distinct assignment is copied to the language collection, not only the first one.
		/// MaxTextLength(40) applies to this property.
		/// </summary>
		private string _descdocum = default(string);
		/// <summary>
		/// Entity Property that represents the Descdocum entity member
		/// </summary>
		[DataMember]
		[MaxTextLength(40)]
		public string Descdocum 	{ 
			get { return _descdocum; }
			set
			{
				// Setting the current text again skips PostSet_Descdocum as well, so repeating the
				// assignment does not re-sync the language collection.
				if (!object.Equals(value, _descdocum)) 
				{
					OnPropertyChanging("Descdocum");
                                        _descdocum = value;
                                        // The order is part of the contract: field first, then the
                                        // language collection, then the changed event. If the
                                        // collection update throws, _descdocum already holds the
                                        // new text and no changed event is raised for it.
                                        PostSet_Descdocum(value);
					OnPropertyChanged("Descdocum");
				}
			}
		}
		private string _esclst1Mg82 = default(string);
		/// <summary>
		/// Entity Property that represents the Esclst1Mg82 entity member
		/// </summary>
		[DataMember]
		[MaxTextLength(2)]
		public string Esclst1Mg82 	{ 
			get { return _esclst1Mg82; }
			set
			{
				if (!object.Equals(value, _esclst1Mg82)) 
				{
					OnPropertyChanging("Esclst1Mg82");
					_esclst1Mg82 = value;
					OnPropertyChanged("Esclst1Mg82");
				}
			}
		}
		private string _esclst2Mg82 = default(string);
		/// <summary>
		/// Entity Property that represents the Esclst2Mg82 entity member
		/// </summary>
		[DataMember]
		[MaxTextLength(2)]
		public string Esclst2Mg82 	{ 
			get { return _esclst2Mg82; }
			set
			{
				if (!object.Equals(value, _esclst2Mg82)) 
				{
					OnPropertyChanging("Esclst2Mg82");
					_esclst2Mg82 = value;
					OnPropertyChanged("Esclst2Mg82");
				}
			}
		}
		private string _esclst3Mg82 = default(string);
		/// <summary>
		/// Entity Property that represents the Esclst3Mg82 entity member
		/// </summary>
		[DataMember]
		[MaxTextLength(2)]
		public string Esclst3Mg82 	{ 
			get { return _esclst3Mg82; }
			set
			{
				if (!object.Equals(value, _esclst3Mg82)) 
				{
					OnPropertyChanging("Esclst3Mg82");
					_esclst3Mg82 = value;
					OnPropertyChanged("Esclst3Mg82");
				}
			}
		}
		private string _esclst4Mg82 = default(string);
		/// <summary>
		/// Entity Property that represents the Esclst4Mg82 entity member
		/// </summary>
		[DataMember]
		[MaxTextLength(2)]
		public string Esclst4Mg82 	{ 
			get { return _esclst4Mg82; }
			set
			{
				if (!object.Equals(value, _esclst4Mg82)) 
				{
					OnPropertyChanging("Esclst4Mg82");
					_esclst4Mg82 = value;
					OnPropertyChanged("Esclst4Mg82");
				}
			}
		}
		/// <summary>
		/// A byte flag with no WellFormedNumber. The attributes here accept any byte from 0 to 255,
		/// and the default is 0.
		/// </summary>
		private byte _flgAcqggmrp = default(byte);
		/// <summary>
		/// Entity Property that represents the FlgAcqggmrp entity member
		/// </summary>
		[DataMember]
		[Mandatory]
		public byte FlgAcqggmrp 	{ 
			get { return _flgAcqggmrp; }
			set
			{
				if (!object.Equals(value, _flgAcqggmrp)) 
				{
					OnPropertyChanging("FlgAcqggmrp");
					_flgAcqggmrp = value;
					OnPropertyChanged("FlgAcqggmrp");
				}
			}
		}
		/// <summary>
		/// A decimal flag. Its digits are checked by WellFormedNumber(1, 0) rather than by its
		/// type, which on its own would accept any decimal.
		/// </summary>
		private decimal _flgAggprezzo = default(decimal);
		/// <summary>
		/// Entity Property that represents the FlgAggprezzo entity member
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(1, 0)]
		public decimal FlgAggprezzo 	{ 
			get { return _flgAggprezzo; }
			set
			{
				if (!object.Equals(value, _flgAggprezzo)) 
				{
					OnPropertyChanging("FlgAggprezzo");
					_flgAggprezzo = value;
					OnPropertyChanged("FlgAggprezzo");
				}
			}
		}
		private decimal _flgArrl96 = default(decimal);
		/// <summary>
		/// Entity Property that represents the FlgArrl96 entity member
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(1, 0)]
		public decimal FlgArrl96 	{ 
			get { return _flgArrl96; }
			set
			{
				if (!object.Equals(value, _flgArrl96)) 
				{
					OnPropertyChanging("FlgArrl96");
					_flgArrl96 = value;
					OnPropertyChanged("FlgArrl96");
				}
			}
		}
		private decimal _flgBloartsuc = default(decimal);
		/// <summary>
		/// Entity Property that represents the FlgBloartsuc entity member
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(1, 0)]
		public decimal FlgBloartsuc 	{ 
			get { return _flgBloartsuc; }
			set
			{
				if (!object.Equals(value, _flgBloartsuc)) 
				{
					OnPropertyChanging("FlgBloartsuc");
					_flgBloartsuc = value;
					OnPropertyChanged("FlgBloartsuc");
				}
			}
		}
		private decimal _flgCoincoge = default(decimal);
		/// <summary>
		/// Entity Property that represents the FlgCoincoge entity member
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(1, 0)]
		public decimal FlgCoincoge 	{ 
			get { return _flgCoincoge; }
			set
			{
				if (!object.Equals(value, _flgCoincoge)) 
				{
					OnPropertyChanging("FlgCoincoge");
					_flgCoincoge = value;
					OnPropertyChanged("FlgCoincoge");
				}
			}
		}
		/// <summary>
		/// The only Flg property that is nullable and the only one without Mandatory. Null and 0
		/// are different values here.
		/// </summary>
		private decimal? _flgDaconsolid = default(decimal?);
		/// <summary>
		/// Entity Property that represents the FlgDaconsolid entity member
		/// </summary>
		[DataMember]
		[WellFormedNumber(1, 0)]
		public decimal? FlgDaconsolid 	{ 
			get { return _flgDaconsolid; }
			set
			{
				if (!object.Equals(value, _flgDaconsolid)) 
				{
					OnPropertyChanging("FlgDaconsolid");
					_flgDaconsolid = value;
					OnPropertyChanged("FlgDaconsolid");
				}
			}
		}
		private decimal _flgDafatt = default(decimal);
		/// <summary>
		/// Entity Property that represents the FlgDafatt entity member
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(1, 0)]
		public decimal FlgDafatt 	{ 
			get { return _flgDafatt; }
			set
			{
				if (!object.Equals(value, _flgDafatt)) 
				{
					OnPropertyChanging("FlgDafatt");
					_flgDafatt = value;
					OnPropertyChanged("FlgDafatt");
				}
			}
		}
		/// <summary>
		/// One of the byte flags with no WellFormedNumber. The other byte flags and indicators
		/// follow the same pattern.
		/// </summary>
		private byte _flgExpattivo = default(byte);
		/// <summary>
		/// Entity Property that represents the FlgExpattivo entity member
		/// </summary>
		[DataMember]
		[Mandatory]
		public byte FlgExpattivo 	{ 
			get { return _flgExpattivo; }
			set
			{
				if (!object.Equals(value, _flgExpattivo)) 
				{
					OnPropertyChanging("FlgExpattivo");
					_flgExpattivo = value;
					OnPropertyChanged("FlgExpattivo");
				}
			}
		}
		private byte _flgExpnonabil = default(byte);
		/// <summary>
		/// Entity Property that represents the FlgExpnonabil entity member
		/// </summary>
		[DataMember]
		[Mandatory]
		public byte FlgExpnonabil 	{ 
			get { return _flgExpnonabil; }
			set
			{
				if (!object.Equals(value, _flgExpnonabil)) 
				{
					OnPropertyChanging("FlgExpnonabil");
					_flgExpnonabil = value;
					OnPropertyChanged("FlgExpnonabil");
				}
			}
		}
		private byte _flgExpval = default(byte);
		/// <summary>
		/// Entity Property that represents the FlgExpval entity member
		/// </summary>
		[DataMember]
		[Mandatory]
		public byte FlgExpval 	{ 
			get { return _flgExpval; }
			set
			{
				if (!object.Equals(value, _flgExpval)) 
				{
					OnPropertyChanging("FlgExpval");
					_flgExpval = value;
					OnPropertyChanged("FlgExpval");
				}
			}
		}
		private byte _flgFattb2b = default(byte);
		/// <summary>
		/// Entity Property that represents the FlgFattb2b entity member
		/// </summary>
		[DataMember]
		[Mandatory]
		public byte FlgFattb2b 	{ 
			get { return _flgFattb2b; }
			set
			{
				if (!object.Equals(value, _flgFattb2b)) 
				{
					OnPropertyChanging("FlgFattb2b");
					_flgFattb2b = value;
					OnPropertyChanged("FlgFattb2b");
				}
			}
		}
		private byte _flgFattpa = default(byte);
		/// <summary>
		/// Entity Property that represents the FlgFattpa entity member
		/// </summary>
		[DataMember]
		[Mandatory]
		public byte FlgFattpa 	{ 
			get { return _flgFattpa; }
			set
			{
				if (!object.Equals(value, _flgFattpa)) 
				{
					OnPropertyChanging("FlgFattpa");
					_flgFattpa = value;
					OnPropertyChanged("FlgFattpa");
				}
			}
		}
		private decimal _flgGrigliavarianti = default(decimal);
		/// <summary>
		/// Entity Property that represents the FlgGrigliavarianti entity member
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(1, 0)]
		public decimal FlgGrigliavarianti 	{ 
			get { return _flgGrigliavarianti; }
			set
			{
				if (!object.Equals(value, _flgGrigliavarianti)) 
				{
					OnPropertyChanging("FlgGrigliavarianti");
					_flgGrigliavarianti = value;
					OnPropertyChanged("FlgGrigliavarianti");
				}
			}
		}
		private decimal _flgLogoemail = default(decimal);
		/// <summary>
		/// Entity Property that represents the FlgLogoemail entity member
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(1, 0)]
		public decimal FlgLogoemail 	{ 
			get { return _flgLogoemail; }
			set
			{
				if (!object.Equals(value, _flgLogoemail)) 
				{
					OnPropertyChanging("FlgLogoemail");
					_flgLogoemail = value;
					OnPropertyChanged("FlgLogoemail");
				}
			}
		}
		private decimal _flgLogoexppdf = default(decimal);
		/// <summary>
		/// Entity Property that represents the FlgLogoexppdf entity member
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(1, 0)]
		public decimal FlgLogoexppdf 	{ 
			get { return _flgLogoexppdf; }
			set
			{
				if (!object.Equals(value, _flgLogoexppdf)) 
				{
					OnPropertyChanging("FlgLogoexppdf");
					_flgLogoexppdf = value;
					OnPropertyChanged("FlgLogoexppdf");
				}
			}
		}
		private decimal _flgLogofax = default(decimal);
		/// <summary>
		/// Entity Property that represents the FlgLogofax entity member
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(1, 0)]
		public decimal FlgLogofax 	{ 
			get { return _flgLogofax; }
			set
			{
				if (!object.Equals(value, _flgLogofax)) 
				{
					OnPropertyChanging("FlgLogofax");
					_flgLogofax = value;
					OnPropertyChanged("FlgLogofax");
				}
			}
		}
		private decimal _flgLogostampa = default(decimal);
		/// <summary>
		/// Entity Property that represents the FlgLogostampa entity member
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(1, 0)]
		public decimal FlgLogostampa 	{ 
			get { return _flgLogostampa; }
			set
			{
				if (!object.Equals(value, _flgLogostampa)) 
				{
					OnPropertyChanging("FlgLogostampa");
					_flgLogostampa = value;
					OnPropertyChanged("FlgLogostampa");
				}
			}
		}
		private byte _flgLtacqanag = default(byte);
		/// <summary>
		/// Entity Property that represents the FlgLtacqanag entity member
		/// </summary>
		[DataMember]
		[Mandatory]
		public byte FlgLtacqanag 	{ 
			get { return _flgLtacqanag; }
			set
			{
				if (!object.Equals(value, _flgLtacqanag)) 
				{
					OnPropertyChanging("FlgLtacqanag");
					_flgLtacqanag = value;
					OnPropertyChanged("FlgLtacqanag");
				}
			}
		}
		private byte _flgLtprodanag = default(byte);
		/// <summary>
		/// Entity Property that represents the FlgLtprodanag entity member
		/// </summary>
		[DataMember]
		[Mandatory]
		public byte FlgLtprodanag 	{ 
			get { return _flgLtprodanag; }
			set
			{
				if (!object.Equals(value, _flgLtprodanag)) 
				{
					OnPropertyChanging("FlgLtprodanag");
					_flgLtprodanag = value;
					OnPropertyChanged("FlgLtprodanag");
				}
			}
		}
		private byte _flgLtprodciclo = default(byte);
		/// <summary>
		/// Entity Property that represents the FlgLtprodciclo entity member
		/// </summary>
		[DataMember]
		[Mandatory]
		public byte FlgLtprodciclo 	{ 
			get { return _flgLtprodciclo; }
			set
			{
				if (!object.Equals(value, _flgLtprodciclo)) 
				{
					OnPropertyChanging("FlgLtprodciclo");
					_flgLtprodciclo = value;
					OnPropertyChanged("FlgLtprodciclo");
				}
			}
		}
		private decimal _flgMovdepos = default(decimal);
		/// <summary>
		/// Entity Property that represents the FlgMovdepos entity member
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(1, 0)]
		public decimal FlgMovdepos 	{ 
			get { return _flgMovdepos; }
			set
			{
				if (!object.Equals(value, _flgMovdepos)) 
				{
					OnPropertyChanging("FlgMovdepos");
					_flgMovdepos = value;
					OnPropertyChanged("FlgMovdepos");
				}
			}
		}
		private decimal _flgMovubicaz = default(decimal);
		/// <summary>
		/// Entity Property that represents the FlgMovubicaz entity member
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(1, 0)]
		public decimal FlgMovubicaz 	{ 
			get { return _flgMovubicaz; }
			set
			{
				if (!object.Equals(value, _flgMovubicaz)) 
				{
					OnPropertyChanging("FlgMovubicaz");
					_flgMovubicaz = value;
					OnPropertyChanged("FlgMovubicaz");
				}
			}
		}
		private byte _flgProdggmrp = default(byte);
		/// <summary>
		/// Entity Property that represents the FlgProdggmrp entity member
		/// </summary>
		[DataMember]
		[Mandatory]
		public byte FlgProdggmrp 	{ 
			get { return _flgProdggmrp; }
			set
			{
				if (!object.Equals(value, _flgProdggmrp)) 
				{
					OnPropertyChanging("FlgProdggmrp");
					_flgProdggmrp = value;
					OnPropertyChanged("FlgProdggmrp");
				}
			}
		}
		private decimal _flgSt1 = default(decimal);
		/// <summary>
		/// Entity Property that represents the FlgSt1 entity member
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(1, 0)]
		public decimal FlgSt1 	{ 
			get { return _flgSt1; }
			set
			{
				if (!object.Equals(value, _flgSt1)) 
				{
					OnPropertyChanging("FlgSt1");
					_flgSt1 = value;
					OnPropertyChanged("FlgSt1");
				}
			}
		}
		private decimal _flgSt2 = default(decimal);
		/// <summary>
		/// Entity Property that represents the FlgSt2 entity member
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(1, 0)]
		public decimal FlgSt2 	{ 
			get { return _flgSt2; }
			set
			{
				if (!object.Equals(value, _flgSt2)) 
				{
					OnPropertyChanging("FlgSt2");
					_flgSt2 = value;
					OnPropertyChanged("FlgSt2");
				}
			}
		}
		private decimal _flgSt3 = default(decimal);
		/// <summary>
		/// Entity Property that represents the FlgSt3 entity member
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(1, 0)]
		public decimal FlgSt3 	{ 
			get { return _flgSt3; }
			set
			{
				if (!object.Equals(value, _flgSt3)) 
				{
					OnPropertyChanging("FlgSt3");
					_flgSt3 = value;
					OnPropertyChanged("FlgSt3");
				}
			}
		}
		private decimal _flgSt4 = default(decimal);
		/// <summary>
		/// Entity Property that represents the FlgSt4 entity member
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(1, 0)]
		public decimal FlgSt4 	{ 
			get { return _flgSt4; }
			set
			{
				if (!object.Equals(value, _flgSt4)) 
				{
					OnPropertyChanging("FlgSt4");
					_flgSt4 = value;
					OnPropertyChanged("FlgSt4");
				}
			}
		}
		private decimal _flgStscontr = default(decimal);
		/// <summary>
		/// Entity Property that represents the FlgStscontr entity member
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(1, 0)]
		public decimal FlgStscontr 	{ 
			get { return _flgStscontr; }
			set
			{
				if (!object.Equals(value, _flgStscontr)) 
				{
					OnPropertyChanging("FlgStscontr");
					_flgStscontr = value;
					OnPropertyChanged("FlgStscontr");
				}
			}
		}
		private string _fungencodcontr = default(string);
		/// <summary>
		/// Entity Property that represents the Fungencodcontr entity member
		/// </summary>
		[DataMember]
		[MaxTextLength(150)]
		public string Fungencodcontr 	{ 
			get { return _fungencodcontr; }
			set
			{
				if (!object.Equals(value, _fungencodcontr)) 
				{
					OnPropertyChanging("Fungencodcontr");
					_fungencodcontr = value;
					OnPropertyChanged("Fungencodcontr");
				}
			}
		}
		/// <summary>
		/// A long? with no WellFormedNumber, so the attributes here accept null or any long.
		/// </summary>
		private Nullable<long> _idcvenLp09 = default(Nullable<long>);
		/// <summary>
		/// Entity Property that represents the IdcvenLp09 entity member
		/// </summary>
		[DataMember]
		public Nullable<long> IdcvenLp09 	{ 
			get { return _idcvenLp09; }
			set
			{
				if (!object.Equals(value, _idcvenLp09)) 
				{
					OnPropertyChanging("IdcvenLp09");
					_idcvenLp09 = value;
					OnPropertyChanged("IdcvenLp09");
				}
			}
		}
		private string _identif = default(string);
		/// <summary>
		/// Entity Property that represents the Identif entity member
		/// </summary>
		[DataMember]
		[MaxTextLength(40)]
		public string Identif 	{ 
			get { return _identif; }
			set
			{
				if (!object.Equals(value, _identif)) 
				{
					OnPropertyChanging("Identif");
					_identif = value;
					OnPropertyChanged("Identif");
				}
			}
		}
		/// <summary>
		/// Has only a private setter and is assigned once, straight to the field, in the
		/// constructor. As a DataMember it is also restored on deserialization, which does not run
		/// the constructor.
		/// </summary>
		private Nullable<int> _idEntityWithDescriptions = default(Nullable<int>);
		/// <summary>
		/// Entity Property that represents the IdEntityWithDescriptions entity member
		/// </summary>
		[DataMember]
		public Nullable<int> IdEntityWithDescriptions 	{ 
			get { return _idEntityWithDescriptions; }
			// A private setter: code outside this class can read IdEntityWithDescriptions but
			// cannot change it.
			private set
			{
				if (!object.Equals(value, _idEntityWithDescriptions)) 
				{
					OnPropertyChanging("IdEntityWithDescriptions");
					_idEntityWithDescriptions = value;
					OnPropertyChanged("IdEntityWithDescriptions");
				}
			}
		}
		/// <summary>
		/// Declared as Nullable&lt;decimal&gt; and exposed as decimal?; these are the same type.
		/// WellFormedNumber(12, 0) applies whenever a value is present.
		/// </summary>
		private Nullable<decimal> _idmediaCg99 = default(Nullable<decimal>);
		/// <summary>
		/// Entity Property that represents the IdmediaCg99 entity member
		/// </summary>
		[DataMember]
		[WellFormedNumber(12, 0)]
		public decimal? IdmediaCg99 	{ 
			get { return _idmediaCg99; }
			set
			{
				if (!object.Equals(value, _idmediaCg99)) 
				{
					OnPropertyChanging("IdmediaCg99");
					_idmediaCg99 = value;
					OnPropertyChanged("IdmediaCg99");
				}
			}
		}
		/// <summary>
		/// Passed to the language description update each time Descdocum changes. Changing Idprov
		/// alone leaves the existing language entries as they were.
		/// </summary>
		private int _idprov = default(int);
		/// <summary>
		/// Entity Property that represents the Idprov entity member
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(10, 0)]
		public int Idprov 	{ 
			get { return _idprov; }
			set
			{
				// An int compared as a boxed int, so setting the same number again raises no
				// events and triggers no description update.
				if (!object.Equals(value, _idprov)) 
				{
					OnPropertyChanging("Idprov");
					_idprov = value;
					OnPropertyChanged("Idprov");
				}
			}
		}
		/// <summary>
		/// An int? that is also checked by WellFormedNumber(10, 0). Null skips the number check
		/// only if the attribute ignores null, which is decided outside this class.
		/// </summary>
		private Nullable<int> _idstipoCo5h = default(Nullable<int>);
		/// <summary>
		/// Entity Property that represents the IdstipoCo5h entity member
		/// </summary>
		[DataMember]
		[WellFormedNumber(10, 0)]
		public int? IdstipoCo5h 	{ 
			get { return _idstipoCo5h; }
			set
			{
				if (!object.Equals(value, _idstipoCo5h)) 
				{
					OnPropertyChanging("IdstipoCo5h");
					_idstipoCo5h = value;
					OnPropertyChanged("IdstipoCo5h");
				}
			}
		}
		/// <summary>
		/// Most Ind properties are mandatory decimals with WellFormedNumber(2, 0). The exceptions
		/// below are the byte, nullable and differently sized ones.
		/// </summary>
		private decimal _indAggclifor = default(decimal);
		/// <summary>
		/// Entity Property that represents the IndAggclifor entity member
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(2, 0)]
		public decimal IndAggclifor 	{ 
			get { return _indAggclifor; }
			set
			{
				if (!object.Equals(value, _indAggclifor)) 
				{
					OnPropertyChanging("IndAggclifor");
					_indAggclifor = value;
					OnPropertyChanged("IndAggclifor");
				}
			}
		}
		/// <summary>
		/// Uses WellFormedNumber(1, 0), not the (2, 0) used by most Ind members.
		/// </summary>
		private decimal _indAttrest = default(decimal);
		/// <summary>
		/// Entity Property that represents the IndAttrest entity member
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(1, 0)]
		public decimal IndAttrest 	{ 
			get { return _indAttrest; }
			set
			{
				if (!object.Equals(value, _indAttrest)) 
				{
					OnPropertyChanging("IndAttrest");
					_indAttrest = value;
					OnPropertyChanged("IndAttrest");
				}
			}
		}
		private decimal _indBanco = default(decimal);
		/// <summary>
		/// Entity Property that represents the IndBanco entity member
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(2, 0)]
		public decimal IndBanco 	{ 
			get { return _indBanco; }
			set
			{
				if (!object.Equals(value, _indBanco)) 
				{
					OnPropertyChanging("IndBanco");
					_indBanco = value;
					OnPropertyChanged("IndBanco");
				}
			}
		}
		private decimal _indBlocemisinv = default(decimal);
		/// <summary>
		/// Entity Property that represents the IndBlocemisinv entity member
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(1, 0)]
		public decimal IndBlocemisinv 	{ 
			get { return _indBlocemisinv; }
			set
			{
				if (!object.Equals(value, _indBlocemisinv)) 
				{
					OnPropertyChanging("IndBlocemisinv");
					_indBlocemisinv = value;
					OnPropertyChanged("IndBlocemisinv");
				}
			}
		}
		private decimal _indCalcimp = default(decimal);
		/// <summary>
		/// Entity Property that represents the IndCalcimp entity member
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(2, 0)]
		public decimal IndCalcimp 	{ 
			get { return _indCalcimp; }
			set
			{
				if (!object.Equals(value, _indCalcimp)) 
				{
					OnPropertyChanging("IndCalcimp");
					_indCalcimp = value;
					OnPropertyChanged("IndCalcimp");
				}
			}
		}
		private decimal _indCalcolli = default(decimal);
		/// <summary>
		/// Entity Property that represents the IndCalcolli entity member
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(2, 0)]
		public decimal IndCalcolli 	{ 
			get { return _indCalcolli; }
			set
			{
				if (!object.Equals(value, _indCalcolli)) 
				{
					OnPropertyChanging("IndCalcolli");
					_indCalcolli = value;
					OnPropertyChanged("IndCalcolli");
				}
			}
		}
		private decimal _indCalpesotot = default(decimal);
		/// <summary>
		/// Entity Property that represents the IndCalpesotot entity member
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(2, 0)]
		public decimal IndCalpesotot 	{ 
			get { return _indCalpesotot; }
			set
			{
				if (!object.Equals(value, _indCalpesotot)) 
				{
					OnPropertyChanging("IndCalpesotot");
					_indCalpesotot = value;
					OnPropertyChanged("IndCalpesotot");
				}
			}
		}
		private decimal _indCalvolume = default(decimal);
		/// <summary>
		/// Entity Property that represents the IndCalvolume entity member
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(2, 0)]
		public decimal IndCalvolume 	{ 
			get { return _indCalvolume; }
			set
			{
				if (!object.Equals(value, _indCalvolume)) 
				{
					OnPropertyChanging("IndCalvolume");
					_indCalvolume = value;
					OnPropertyChanged("IndCalvolume");
				}
			}
		}
		private decimal _indClifor = default(decimal);
		/// <summary>
		/// Entity Property that represents the IndClifor entity member
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(2, 0)]
		public decimal IndClifor 	{ 
			get { return _indClifor; }
			set
			{
				if (!object.Equals(value, _indClifor)) 
				{
					OnPropertyChanging("IndClifor");
					_indClifor = value;
					OnPropertyChanged("IndClifor");
				}
			}
		}
		private decimal _indConsconf = default(decimal);
		/// <summary>
		/// Entity Property that represents the IndConsconf entity member
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(2, 0)]
		public decimal IndConsconf 	{ 
			get { return _indConsconf; }
			set
			{
				if (!object.Equals(value, _indConsconf)) 
				{
					OnPropertyChanging("IndConsconf");
					_indConsconf = value;
					OnPropertyChanged("IndConsconf");
				}
			}
		}
		private decimal _indContrfido = default(decimal);
		/// <summary>
		/// Entity Property that represents the IndContrfido entity member
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(2, 0)]
		public decimal IndContrfido 	{ 
			get { return _indContrfido; }
			set
			{
				if (!object.Equals(value, _indContrfido)) 
				{
					OnPropertyChanging("IndContrfido");
					_indContrfido = value;
					OnPropertyChanged("IndContrfido");
				}
			}
		}
		private decimal _indContrgiac = default(decimal);
		/// <summary>
		/// Entity Property that represents the IndContrgiac entity member
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(2, 0)]
		public decimal IndContrgiac 	{ 
			get { return _indContrgiac; }
			set
			{
				if (!object.Equals(value, _indContrgiac)) 
				{
					OnPropertyChanging("IndContrgiac");
					_indContrgiac = value;
					OnPropertyChanged("IndContrgiac");
				}
			}
		}
		/// <summary>
		/// A nullable byte with no Mandatory and no WellFormedNumber. Null and 0 are separate
		/// states. IndCostostint, IndCostostintmac, IndListparest, IndListparint, IndListparintmac
		/// and IndValfasi share this shape.
		/// </summary>
		private Nullable<byte> _indCostostest = default(Nullable<byte>);
		/// <summary>
		/// Entity Property that represents the IndCostostest entity member
		/// </summary>
		[DataMember]
		public Nullable<byte> IndCostostest 	{ 
			get { return _indCostostest; }
			set
			{
				if (!object.Equals(value, _indCostostest)) 
				{
					OnPropertyChanging("IndCostostest");
					_indCostostest = value;
					OnPropertyChanged("IndCostostest");
				}
			}
		}
		private Nullable<byte> _indCostostint = default(Nullable<byte>);
		/// <summary>
		/// Entity Property that represents the IndCostostint entity member
		/// </summary>
		[DataMember]
		public Nullable<byte> IndCostostint 	{ 
			get { return _indCostostint; }
			set
			{
				if (!object.Equals(value, _indCostostint)) 
				{
					OnPropertyChanging("IndCostostint");
					_indCostostint = value;
					OnPropertyChanged("IndCostostint");
				}
			}
		}
		private Nullable<byte> _indCostostintmac = default(Nullable<byte>);
		/// <summary>
		/// Entity Property that represents the IndCostostintmac entity member
		/// </summary>
		[DataMember]
		public Nullable<byte> IndCostostintmac 	{ 
			get { return _indCostostintmac; }
			set
			{
				if (!object.Equals(value, _indCostostintmac)) 
				{
					OnPropertyChanging("IndCostostintmac");
					_indCostostintmac = value;
					OnPropertyChanged("IndCostostintmac");
				}
			}
		}
		private decimal _indCosvend = default(decimal);
		/// <summary>
		/// Entity Property that represents the IndCosvend entity member
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(2, 0)]
		public decimal IndCosvend 	{ 
			get { return _indCosvend; }
			set
			{
				if (!object.Equals(value, _indCosvend)) 
				{
					OnPropertyChanging("IndCosvend");
					_indCosvend = value;
					OnPropertyChanged("IndCosvend");
				}
			}
		}
		/// <summary>
		/// A mandatory byte with no WellFormedNumber, unlike the decimal Ind members around it.
		/// </summary>
		private byte _indDataconsint = default(byte);
		/// <summary>
		/// Entity Property that represents the IndDataconsint entity member
		/// </summary>
		[DataMember]
		[Mandatory]
		public byte IndDataconsint 	{ 
			get { return _indDataconsint; }
			set
			{
				if (!object.Equals(value, _indDataconsint)) 
				{
					OnPropertyChanging("IndDataconsint");
					_indDataconsint = value;
					OnPropertyChanged("IndDataconsint");
				}
			}
		}
		private decimal _indDataprezzo = default(decimal);
		/// <summary>
		/// Entity Property that represents the IndDataprezzo entity member
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(2, 0)]
		public decimal IndDataprezzo 	{ 
			get { return _indDataprezzo; }
			set
			{
				if (!object.Equals(value, _indDataprezzo)) 
				{
					OnPropertyChanging("IndDataprezzo");
					_indDataprezzo = value;
					OnPropertyChanged("IndDataprezzo");
				}
			}
		}
		private decimal _indDefpie = default(decimal);
		/// <summary>
		/// Entity Property that represents the IndDefpie entity member
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(2, 0)]
		public decimal IndDefpie 	{ 
			get { return _indDefpie; }
			set
			{
				if (!object.Equals(value, _indDefpie)) 
				{
					OnPropertyChanging("IndDefpie");
					_indDefpie = value;
					OnPropertyChanged("IndDefpie");
				}
			}
		}
		private decimal _indDescont = default(decimal);
		/// <summary>
		/// Entity Property that represents the IndDescont entity member
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(2, 0)]
		public decimal IndDescont 	{ 
			get { return _indDescont; }
			set
			{
				if (!object.Equals(value, _indDescont)) 
				{
					OnPropertyChanging("IndDescont");
					_indDescont = value;
					OnPropertyChanged("IndDescont");
				}
			}
		}
		private decimal _indEntuscint = default(decimal);
		/// <summary>
		/// Entity Property that represents the IndEntuscint entity member
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(2, 0)]
		public decimal IndEntuscint 	{ 
			get { return _indEntuscint; }
			set
			{
				if (!object.Equals(value, _indEntuscint)) 
				{
					OnPropertyChanging("IndEntuscint");
					_indEntuscint = value;
					OnPropertyChanged("IndEntuscint");
				}
			}
		}
		private decimal _indEspcamb = default(decimal);
		/// <summary>
		/// Entity Property that represents the IndEspcamb entity member
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(2, 0)]
		public decimal IndEspcamb 	{ 
			get { return _indEspcamb; }
			set
			{
				if (!object.Equals(value, _indEspcamb)) 
				{
					OnPropertyChanging("IndEspcamb");
					_indEspcamb = value;
					OnPropertyChanged("IndEspcamb");
				}
			}
		}
		private decimal _indEspldist = default(decimal);
		/// <summary>
		/// Entity Property that represents the IndEspldist entity member
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(2, 0)]
		public decimal IndEspldist 	{ 
			get { return _indEspldist; }
			set
			{
				if (!object.Equals(value, _indEspldist)) 
				{
					OnPropertyChanging("IndEspldist");
					_indEspldist = value;
					OnPropertyChanged("IndEspldist");
				}
			}
		}
		private decimal _indEstdescart = default(decimal);
		/// <summary>
		/// Entity Property that represents the IndEstdescart entity member
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(2, 0)]
		public decimal IndEstdescart 	{ 
			get { return _indEstdescart; }
			set
			{
				if (!object.Equals(value, _indEstdescart)) 
				{
					OnPropertyChanging("IndEstdescart");
					_indEstdescart = value;
					OnPropertyChanged("IndEstdescart");
				}
			}
		}
		/// <summary>
		/// Uses WellFormedNumber(1, 0), not (2, 0).
		/// </summary>
		private decimal _indEvasval = default(decimal);
		/// <summary>
		/// Entity Property that represents the IndEvasval entity member
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(1, 0)]
		public decimal IndEvasval 	{ 
			get { return _indEvasval; }
			set
			{
				if (!object.Equals(value, _indEvasval)) 
				{
					OnPropertyChanging("IndEvasval");
					_indEvasval = value;
					OnPropertyChanged("IndEvasval");
				}
			}
		}
		private byte _indExpformat = default(byte);
		/// <summary>
		/// Entity Property that represents the IndExpformat entity member
		/// </summary>
		[DataMember]
		[Mandatory]
		public byte IndExpformat 	{ 
			get { return _indExpformat; }
			set
			{
				if (!object.Equals(value, _indExpformat)) 
				{
					OnPropertyChanging("IndExpformat");
					_indExpformat = value;
					OnPropertyChanged("IndExpformat");
				}
			}
		}
		private byte _indExpmode = default(byte);
		/// <summary>
		/// Entity Property that represents the IndExpmode entity member
		/// </summary>
		[DataMember]
		[Mandatory]
		public byte IndExpmode 	{ 
			get { return _indExpmode; }
			set
			{
				if (!object.Equals(value, _indExpmode)) 
				{
					OnPropertyChanging("IndExpmode");
					_indExpmode = value;
					OnPropertyChanged("IndExpmode");
				}
			}
		}
		private byte _indExpopzioni = default(byte);
		/// <summary>
		/// Entity Property that represents the IndExpopzioni entity member
		/// </summary>
		[DataMember]
		[Mandatory]
		public byte IndExpopzioni 	{ 
			get { return _indExpopzioni; }
			set
			{
				if (!object.Equals(value, _indExpopzioni)) 
				{
					OnPropertyChanging("IndExpopzioni");
					_indExpopzioni = value;
					OnPropertyChanged("IndExpopzioni");
				}
			}
		}
		private byte _indExport = default(byte);
		/// <summary>
		/// Entity Property that represents the IndExport entity member
		/// </summary>
		[DataMember]
		[Mandatory]
		public byte IndExport 	{ 
			get { return _indExport; }
			set
			{
				if (!object.Equals(value, _indExport)) 
				{
					OnPropertyChanging("IndExport");
					_indExport = value;
					OnPropertyChanged("IndExport");
				}
			}
		}
		private byte _indFaxmailcorpo = default(byte);
		/// <summary>
		/// Entity Property that represents the IndFaxmailcorpo entity member
		/// </summary>
		[DataMember]
		[Mandatory]
		public byte IndFaxmailcorpo 	{ 
			get { return _indFaxmailcorpo; }
			set
			{
				if (!object.Equals(value, _indFaxmailcorpo)) 
				{
					OnPropertyChanging("IndFaxmailcorpo");
					_indFaxmailcorpo = value;
					OnPropertyChanged("IndFaxmailcorpo");
				}
			}
		}
		private byte _indFaxmailogg = default(byte);
		/// <summary>
		/// Entity Property that represents the IndFaxmailogg entity member
		/// </summary>
		[DataMember]
		[Mandatory]
		public byte IndFaxmailogg 	{ 
			get { return _indFaxmailogg; }
			set
			{
				if (!object.Equals(value, _indFaxmailogg)) 
				{
					OnPropertyChanging("IndFaxmailogg");
					_indFaxmailogg = value;
					OnPropertyChanged("IndFaxmailogg");
				}
			}
		}
		private byte _indGencodcontr = default(byte);
		/// <summary>
		/// Entity Property that represents the IndGencodcontr entity member
		/// </summary>
		[DataMember]
		[Mandatory]
		public byte IndGencodcontr 	{ 
			get { return _indGencodcontr; }
			set
			{
				if (!object.Equals(value, _indGencodcontr)) 
				{
					OnPropertyChanging("IndGencodcontr");
					_indGencodcontr = value;
					OnPropertyChanged("IndGencodcontr");
				}
			}
		}
		private decimal _indGescomp = default(decimal);
		/// <summary>
		/// Entity Property that represents the IndGescomp entity member
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(2, 0)]
		public decimal IndGescomp 	{ 
			get { return _indGescomp; }
			set
			{
				if (!object.Equals(value, _indGescomp)) 
				{
					OnPropertyChanging("IndGescomp");
					_indGescomp = value;
					OnPropertyChanged("IndGescomp");
				}
			}
		}
		private decimal _indGesdataora = default(decimal);
		/// <summary>
		/// Entity Property that represents the IndGesdataora entity member
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(2, 0)]
		public decimal IndGesdataora 	{ 
			get { return _indGesdataora; }
			set
			{
				if (!object.Equals(value, _indGesdataora)) 
				{
					OnPropertyChanging("IndGesdataora");
					_indGesdataora = value;
					OnPropertyChanged("IndGesdataora");
				}
			}
		}
		private byte _indIncl3k = default(byte);
		/// <summary>
		/// Entity Property that represents the IndIncl3k entity member
		/// </summary>
		[DataMember]
		[Mandatory]
		public byte IndIncl3k 	{ 
			get { return _indIncl3k; }
			set
			{
				if (!object.Equals(value, _indIncl3k)) 
				{
					OnPropertyChanging("IndIncl3k");
					_indIncl3k = value;
					OnPropertyChanged("IndIncl3k");
				}
			}
		}
		private byte _indInclivaag = default(byte);
		/// <summary>
		/// Entity Property that represents the IndInclivaag entity member
		/// </summary>
		[DataMember]
		[Mandatory]
		public byte IndInclivaag 	{ 
			get { return _indInclivaag; }
			set
			{
				if (!object.Equals(value, _indInclivaag)) 
				{
					OnPropertyChanging("IndInclivaag");
					_indInclivaag = value;
					OnPropertyChanged("IndInclivaag");
				}
			}
		}
		private byte _indInclivand = default(byte);
		/// <summary>
		/// Entity Property that represents the IndInclivand entity member
		/// </summary>
		[DataMember]
		[Mandatory]
		public byte IndInclivand 	{ 
			get { return _indInclivand; }
			set
			{
				if (!object.Equals(value, _indInclivand)) 
				{
					OnPropertyChanging("IndInclivand");
					_indInclivand = value;
					OnPropertyChanged("IndInclivand");
				}
			}
		}
		private byte _indInclivapr = default(byte);
		/// <summary>
		/// Entity Property that represents the IndInclivapr entity member
		/// </summary>
		[DataMember]
		[Mandatory]
		public byte IndInclivapr 	{ 
			get { return _indInclivapr; }
			set
			{
				if (!object.Equals(value, _indInclivapr)) 
				{
					OnPropertyChanging("IndInclivapr");
					_indInclivapr = value;
					OnPropertyChanged("IndInclivapr");
				}
			}
		}
		private decimal _indLetmem = default(decimal);
		/// <summary>
		/// Entity Property that represents the IndLetmem entity member
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(2, 0)]
		public decimal IndLetmem 	{ 
			get { return _indLetmem; }
			set
			{
				if (!object.Equals(value, _indLetmem)) 
				{
					OnPropertyChanging("IndLetmem");
					_indLetmem = value;
					OnPropertyChanged("IndLetmem");
				}
			}
		}
		private decimal _indLisacqven = default(decimal);
		/// <summary>
		/// Entity Property that represents the IndLisacqven entity member
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(2, 0)]
		public decimal IndLisacqven 	{ 
			get { return _indLisacqven; }
			set
			{
				if (!object.Equals(value, _indLisacqven)) 
				{
					OnPropertyChanging("IndLisacqven");
					_indLisacqven = value;
					OnPropertyChanged("IndLisacqven");
				}
			}
		}
		/// <summary>
		/// The only nullable decimal among the Ind properties, and it has no Mandatory. Null is
		/// kept distinct from 0.
		/// </summary>
		private Nullable<decimal> _indLisfisso = default(Nullable<decimal>);
		/// <summary>
		/// Entity Property that represents the IndLisfisso entity member
		/// </summary>
		[DataMember]
		[WellFormedNumber(2, 0)]
		public decimal? IndLisfisso 	{ 
			get { return _indLisfisso; }
			set
			{
				if (!object.Equals(value, _indLisfisso)) 
				{
					OnPropertyChanging("IndLisfisso");
					_indLisfisso = value;
					OnPropertyChanged("IndLisfisso");
				}
			}
		}
		private Nullable<byte> _indListparest = default(Nullable<byte>);
		/// <summary>
		/// Entity Property that represents the IndListparest entity member
		/// </summary>
		[DataMember]
		public Nullable<byte> IndListparest 	{ 
			get { return _indListparest; }
			set
			{
				if (!object.Equals(value, _indListparest)) 
				{
					OnPropertyChanging("IndListparest");
					_indListparest = value;
					OnPropertyChanged("IndListparest");
				}
			}
		}
		private Nullable<byte> _indListparint = default(Nullable<byte>);
		/// <summary>
		/// Entity Property that represents the IndListparint entity member
		/// </summary>
		[DataMember]
		public Nullable<byte> IndListparint 	{ 
			get { return _indListparint; }
			set
			{
				if (!object.Equals(value, _indListparint)) 
				{
					OnPropertyChanging("IndListparint");
					_indListparint = value;
					OnPropertyChanged("IndListparint");
				}
			}
		}
		private Nullable<byte> _indListparintmac = default(Nullable<byte>);
		/// <summary>
		/// Entity Property that represents the IndListparintmac entity member
		/// </summary>
		[DataMember]
		public Nullable<byte> IndListparintmac 	{ 
			get { return _indListparintmac; }
			set
			{
				if (!object.Equals(value, _indListparintmac)) 
				{
					OnPropertyChanging("IndListparintmac");
					_indListparintmac = value;
					OnPropertyChanged("IndListparintmac");
				}
			}
		}
		private decimal _indMemacc = default(decimal);
		/// <summary>
		/// Entity Property that represents the IndMemacc entity member
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(2, 0)]
		public decimal IndMemacc 	{ 
			get { return _indMemacc; }
			set
			{
				if (!object.Equals(value, _indMemacc)) 
				{
					OnPropertyChanging("IndMemacc");
					_indMemacc = value;
					OnPropertyChanged("IndMemacc");
				}
			}
		}
		private decimal _indModregcoin = default(decimal);
		/// <summary>
		/// Entity Property that represents the IndModregcoin entity member
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(2, 0)]
		public decimal IndModregcoin 	{ 
			get { return _indModregcoin; }
			set
			{
				if (!object.Equals(value, _indModregcoin)) 
				{
					OnPropertyChanging("IndModregcoin");
					_indModregcoin = value;
					OnPropertyChanged("IndModregcoin");
				}
			}
		}
		/// <summary>
		/// WellFormedNumber(3, 0) here, wider than the (2, 0) used by the other Ind decimals.
		/// </summary>
		private decimal _indNumeraz = default(decimal);
		/// <summary>
		/// Entity Property that represents the IndNumeraz entity member
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(3, 0)]
		public decimal IndNumeraz 	{ 
			get { return _indNumeraz; }
			set
			{
				if (!object.Equals(value, _indNumeraz)) 
				{
					OnPropertyChanging("IndNumeraz");
					_indNumeraz = value;
					OnPropertyChanged("IndNumeraz");
				}
			}
		}
		private decimal _indPreordcl = default(decimal);
		/// <summary>
		/// Entity Property that represents the IndPreordcl entity member
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(2, 0)]
		public decimal IndPreordcl 	{ 
			get { return _indPreordcl; }
			set
			{
				if (!object.Equals(value, _indPreordcl)) 
				{
					OnPropertyChanging("IndPreordcl");
					_indPreordcl = value;
					OnPropertyChanged("IndPreordcl");
				}
			}
		}
		private decimal _indPreordfo = default(decimal);
		/// <summary>
		/// Entity Property that represents the IndPreordfo entity member
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(2, 0)]
		public decimal IndPreordfo 	{ 
			get { return _indPreordfo; }
			set
			{
				if (!object.Equals(value, _indPreordfo)) 
				{
					OnPropertyChanging("IndPreordfo");
					_indPreordfo = value;
					OnPropertyChanged("IndPreordfo");
				}
			}
		}
		private decimal _indQuafor = default(decimal);
		/// <summary>
		/// Entity Property that represents the IndQuafor entity member
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(2, 0)]
		public decimal IndQuafor 	{ 
			get { return _indQuafor; }
			set
			{
				if (!object.Equals(value, _indQuafor)) 
				{
					OnPropertyChanging("IndQuafor");
					_indQuafor = value;
					OnPropertyChanged("IndQuafor");
				}
			}
		}
		private decimal _indRegacc = default(decimal);
		/// <summary>
		/// Entity Property that represents the IndRegacc entity member
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(2, 0)]
		public decimal IndRegacc 	{ 
			get { return _indRegacc; }
			set
			{
				if (!object.Equals(value, _indRegacc)) 
				{
					OnPropertyChanging("IndRegacc");
					_indRegacc = value;
					OnPropertyChanged("IndRegacc");
				}
			}
		}
		private byte _indRegattrest = default(byte);
		/// <summary>
		/// Entity Property that represents the IndRegattrest entity member
		/// </summary>
		[DataMember]
		[Mandatory]
		public byte IndRegattrest 	{ 
			get { return _indRegattrest; }
			set
			{
				if (!object.Equals(value, _indRegattrest)) 
				{
					OnPropertyChanging("IndRegattrest");
					_indRegattrest = value;
					OnPropertyChanged("IndRegattrest");
				}
			}
		}
		private decimal _indRegcashf = default(decimal);
		/// <summary>
		/// Entity Property that represents the IndRegcashf entity member
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(2, 0)]
		public decimal IndRegcashf 	{ 
			get { return _indRegcashf; }
			set
			{
				if (!object.Equals(value, _indRegcashf)) 
				{
					OnPropertyChanging("IndRegcashf");
					_indRegcashf = value;
					OnPropertyChanged("IndRegcashf");
				}
			}
		}
		private decimal _indRegcesp = default(decimal);
		/// <summary>
		/// Entity Property that represents the IndRegcesp entity member
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(2, 0)]
		public decimal IndRegcesp 	{ 
			get { return _indRegcesp; }
			set
			{
				if (!object.Equals(value, _indRegcesp)) 
				{
					OnPropertyChanging("IndRegcesp");
					_indRegcesp = value;
					OnPropertyChanged("IndRegcesp");
				}
			}
		}
		private decimal _indRegcoin = default(decimal);
		/// <summary>
		/// Entity Property that represents the IndRegcoin entity member
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(2, 0)]
		public decimal IndRegcoin 	{ 
			get { return _indRegcoin; }
			set
			{
				if (!object.Equals(value, _indRegcoin)) 
				{
					OnPropertyChanging("IndRegcoin");
					_indRegcoin = value;
					OnPropertyChanged("IndRegcoin");
				}
			}
		}
		private decimal _indRegcon = default(decimal);
		/// <summary>
		/// Entity Property that represents the IndRegcon entity member
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(2, 0)]
		public decimal IndRegcon 	{ 
			get { return _indRegcon; }
			set
			{
				if (!object.Equals(value, _indRegcon)) 
				{
					OnPropertyChanging("IndRegcon");
					_indRegcon = value;
					OnPropertyChanged("IndRegcon");
				}
			}
		}
		private decimal _indRegec = default(decimal);
		/// <summary>
		/// Entity Property that represents the IndRegec entity member
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(2, 0)]
		public decimal IndRegec 	{ 
			get { return _indRegec; }
			set
			{
				if (!object.Equals(value, _indRegec)) 
				{
					OnPropertyChanging("IndRegec");
					_indRegec = value;
					OnPropertyChanged("IndRegec");
				}
			}
		}
		private decimal _indRegintra = default(decimal);
		/// <summary>
		/// Entity Property that represents the IndRegintra entity member
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(2, 0)]
		public decimal IndRegintra 	{ 
			get { return _indRegintra; }
			set
			{
				if (!object.Equals(value, _indRegintra)) 
				{
					OnPropertyChanging("IndRegintra");
					_indRegintra = value;
					OnPropertyChanged("IndRegintra");
				}
			}
		}
		private decimal _indRegmagaz = default(decimal);
		/// <summary>
		/// Entity Property that represents the IndRegmagaz entity member
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(2, 0)]
		public decimal IndRegmagaz 	{ 
			get { return _indRegmagaz; }
			set
			{
				if (!object.Equals(value, _indRegmagaz)) 
				{
					OnPropertyChanging("IndRegmagaz");
					_indRegmagaz = value;
					OnPropertyChanged("IndRegmagaz");
				}
			}
		}
		private decimal _indRegport = default(decimal);
		/// <summary>
		/// Entity Property that represents the IndRegport entity member
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(2, 0)]
		public decimal IndRegport 	{ 
			get { return _indRegport; }
			set
			{
				if (!object.Equals(value, _indRegport)) 
				{
					OnPropertyChanging("IndRegport");
					_indRegport = value;
					OnPropertyChanged("IndRegport");
				}
			}
		}
		private decimal _indRegprov = default(decimal);
		/// <summary>
		/// Entity Property that represents the IndRegprov entity member
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(2, 0)]
		public decimal IndRegprov 	{ 
			get { return _indRegprov; }
			set
			{
				if (!object.Equals(value, _indRegprov)) 
				{
					OnPropertyChanging("IndRegprov");
					_indRegprov = value;
					OnPropertyChanged("IndRegprov");
				}
			}
		}
		private decimal _indRegritac = default(decimal);
		/// <summary>
		/// Entity Property that represents the IndRegritac entity member
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(2, 0)]
		public decimal IndRegritac 	{ 
			get { return _indRegritac; }
			set
			{
				if (!object.Equals(value, _indRegritac)) 
				{
					OnPropertyChanging("IndRegritac");
					_indRegritac = value;
					OnPropertyChanged("IndRegritac");
				}
			}
		}
		private decimal _indRiordcorpo = default(decimal);
		/// <summary>
		/// Entity Property that represents the IndRiordcorpo entity member
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(2, 0)]
		public decimal IndRiordcorpo 	{ 
			get { return _indRiordcorpo; }
			set
			{
				if (!object.Equals(value, _indRiordcorpo)) 
				{
					OnPropertyChanging("IndRiordcorpo");
					_indRiordcorpo = value;
					OnPropertyChanged("IndRiordcorpo");
				}
			}
		}
		private decimal _indSt1 = default(decimal);
		/// <summary>
		/// Entity Property that represents the IndSt1 entity member
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(2, 0)]
		public decimal IndSt1 	{ 
			get { return _indSt1; }
			set
			{
				if (!object.Equals(value, _indSt1)) 
				{
					OnPropertyChanging("IndSt1");
					_indSt1 = value;
					OnPropertyChanged("IndSt1");
				}
			}
		}
		private decimal _indSt2 = default(decimal);
		/// <summary>
		/// Entity Property that represents the IndSt2 entity member
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(2, 0)]
		public decimal IndSt2 	{ 
			get { return _indSt2; }
			set
			{
				if (!object.Equals(value, _indSt2)) 
				{
					OnPropertyChanging("IndSt2");
					_indSt2 = value;
					OnPropertyChanged("IndSt2");
				}
			}
		}
		/// <summary>
		/// Second half of the entity key. Because it is a decimal, 1m and 1.00m give the same
		/// equality and hash result, so they identify the same record.
		/// </summary>
		private decimal _indStaper = default(decimal);
		/// <summary>
		/// Entity Property that represents the IndStaper entity member
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(2, 0)]
		public decimal IndStaper 	{ 
			get { return _indStaper; }
			set
			{
				// Changing this value changes the entity's identity and hash code, just as a
				// CodDocum change does.
				if (!object.Equals(value, _indStaper)) 
				{
					OnPropertyChanging("IndStaper");
					_indStaper = value;
					OnPropertyChanged("IndStaper");
				}
			}
		}
		private decimal _indStatodoc = default(decimal);
		/// <summary>
		/// Entity Property that represents the IndStatodoc entity member
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(2, 0)]
		public decimal IndStatodoc 	{ 
			get { return _indStatodoc; }
			set
			{
				if (!object.Equals(value, _indStatodoc)) 
				{
					OnPropertyChanging("IndStatodoc");
					_indStatodoc = value;
					OnPropertyChanged("IndStatodoc");
				}
			}
		}
		private decimal _indTestprez = default(decimal);
		/// <summary>
		/// Entity Property that represents the IndTestprez entity member
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(2, 0)]
		public decimal IndTestprez 	{ 
			get { return _indTestprez; }
			set
			{
				if (!object.Equals(value, _indTestprez)) 
				{
					OnPropertyChanging("IndTestprez");
					_indTestprez = value;
					OnPropertyChanged("IndTestprez");
				}
			}
		}
		private decimal _indTipoassacc = default(decimal);
		/// <summary>
		/// Entity Property that represents the IndTipoassacc entity member
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(2, 0)]
		public decimal IndTipoassacc 	{ 
			get { return _indTipoassacc; }
			set
			{
				if (!object.Equals(value, _indTipoassacc)) 
				{
					OnPropertyChanging("IndTipoassacc");
					_indTipoassacc = value;
					OnPropertyChanged("IndTipoassacc");
				}
			}
		}
		private decimal _indTipoespl = default(decimal);
		/// <summary>
		/// Entity Property that represents the IndTipoespl entity member
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(2, 0)]
		public decimal IndTipoespl 	{ 
			get { return _indTipoespl; }
			set
			{
				if (!object.Equals(value, _indTipoespl)) 
				{
					OnPropertyChanging("IndTipoespl");
					_indTipoespl = value;
					OnPropertyChanged("IndTipoespl");
				}
			}
		}
		/// <summary>
		/// Uses WellFormedNumber(1, 0), not (2, 0).
		/// </summary>
		private decimal _indTipomovcoge = default(decimal);
		/// <summary>
		/// Entity Property that represents the IndTipomovcoge entity member
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(1, 0)]
		public decimal IndTipomovcoge 	{ 
			get { return _indTipomovcoge; }
			set
			{
				if (!object.Equals(value, _indTipomovcoge)) 
				{
					OnPropertyChanging("IndTipomovcoge");
					_indTipomovcoge = value;
					OnPropertyChanged("IndTipomovcoge");
				}
			}
		}
		private decimal _indTipoopintra = default(decimal);
		/// <summary>
		/// Entity Property that represents the IndTipoopintra entity member
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(2, 0)]
		public decimal IndTipoopintra 	{ 
			get { return _indTipoopintra; }
			set
			{
				if (!object.Equals(value, _indTipoopintra)) 
				{
					OnPropertyChanging("IndTipoopintra");
					_indTipoopintra = value;
					OnPropertyChanged("IndTipoopintra");
				}
			}
		}
		private decimal _indTipoproc = default(decimal);
		/// <summary>
		/// Entity Property that represents the IndTipoproc entity member
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(2, 0)]
		public decimal IndTipoproc 	{ 
			get { return _indTipoproc; }
			set
			{
				if (!object.Equals(value, _indTipoproc)) 
				{
					OnPropertyChanging("IndTipoproc");
					_indTipoproc = value;
					OnPropertyChanged("IndTipoproc");
				}
			}
		}
		private decimal _indTiporegiva = default(decimal);
		/// <summary>
		/// Entity Property that represents the IndTiporegiva entity member
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(2, 0)]
		public decimal IndTiporegiva 	{ 
			get { return _indTiporegiva; }
			set
			{
				if (!object.Equals(value, _indTiporegiva)) 
				{
					OnPropertyChanging("IndTiporegiva");
					_indTiporegiva = value;
					OnPropertyChanged("IndTiporegiva");
				}
			}
		}
		private decimal _indTotalerischio = default(decimal);
		/// <summary>
		/// Entity Property that represents the IndTotalerischio entity member
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(2, 0)]
		public decimal IndTotalerischio 	{ 
			get { return _indTotalerischio; }
			set
			{
				if (!object.Equals(value, _indTotalerischio)) 
				{
					OnPropertyChanging("IndTotalerischio");
					_indTotalerischio = value;
					OnPropertyChanged("IndTotalerischio");
				}
			}
		}
		private Nullable<byte> _indValfasi = default(Nullable<byte>);
		/// <summary>
		/// Entity Property that represents the IndValfasi entity member
		/// </summary>
		[DataMember]
		public Nullable<byte> IndValfasi 	{ 
			get { return _indValfasi; }
			set
			{
				if (!object.Equals(value, _indValfasi)) 
				{
					OnPropertyChanging("IndValfasi");
					_indValfasi = value;
					OnPropertyChanged("IndValfasi");
				}
			}
		}
		private decimal _indValorizdiba = default(decimal);
		/// <summary>
		/// Entity Property that represents the IndValorizdiba entity member
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(2, 0)]
		public decimal IndValorizdiba 	{ 
			get { return _indValorizdiba; }
			set
			{
				if (!object.Equals(value, _indValorizdiba)) 
				{
					OnPropertyChanging("IndValorizdiba");
					_indValorizdiba = value;
					OnPropertyChanged("IndValorizdiba");
				}
			}
		}
		private decimal _indVisnoteart = default(decimal);
		/// <summary>
		/// Entity Property that represents the IndVisnoteart entity member
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(2, 0)]
		public decimal IndVisnoteart 	{ 
			get { return _indVisnoteart; }
			set
			{
				if (!object.Equals(value, _indVisnoteart)) 
				{
					OnPropertyChanging("IndVisnoteart");
					_indVisnoteart = value;
					OnPropertyChanged("IndVisnoteart");
				}
			}
		}
		private decimal _indVisnotecli = default(decimal);
		/// <summary>
		/// Entity Property that represents the IndVisnotecli entity member
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(2, 0)]
		public decimal IndVisnotecli 	{ 
			get { return _indVisnotecli; }
			set
			{
				if (!object.Equals(value, _indVisnotecli)) 
				{
					OnPropertyChanging("IndVisnotecli");
					_indVisnotecli = value;
					OnPropertyChanged("IndVisnotecli");
				}
			}
		}
		/// <summary>
		/// Nullable with WellFormedNumber(3, 0), and not mandatory. Numlistdiba and Numlisvenacq
		/// share this shape.
		/// </summary>
		private Nullable<decimal> _numlistcosvend = default(Nullable<decimal>);
		/// <summary>
		/// Entity Property that represents the Numlistcosvend entity member
		/// </summary>
		[DataMember]
		[WellFormedNumber(3, 0)]
		public decimal? Numlistcosvend 	{ 
			get { return _numlistcosvend; }
			set
			{
				if (!object.Equals(value, _numlistcosvend)) 
				{
					OnPropertyChanging("Numlistcosvend");
					_numlistcosvend = value;
					OnPropertyChanged("Numlistcosvend");
				}
			}
		}
		private Nullable<decimal> _numlistdiba = default(Nullable<decimal>);
		/// <summary>
		/// Entity Property that represents the Numlistdiba entity member
		/// </summary>
		[DataMember]
		[WellFormedNumber(3, 0)]
		public decimal? Numlistdiba 	{ 
			get { return _numlistdiba; }
			set
			{
				if (!object.Equals(value, _numlistdiba)) 
				{
					OnPropertyChanging("Numlistdiba");
					_numlistdiba = value;
					OnPropertyChanged("Numlistdiba");
				}
			}
		}
		private Nullable<decimal> _numlisvenacq = default(Nullable<decimal>);
		/// <summary>
		/// Entity Property that represents the Numlisvenacq entity member
		/// </summary>
		[DataMember]
		[WellFormedNumber(3, 0)]
		public decimal? Numlisvenacq 	{ 
			get { return _numlisvenacq; }
			set
			{
				if (!object.Equals(value, _numlisvenacq)) 
				{
					OnPropertyChanging("Numlisvenacq");
					_numlisvenacq = value;
					OnPropertyChanged("Numlisvenacq");
				}
			}
		}
		private string _oggettofaxmail = default(string);
		/// <summary>
		/// Entity Property that represents the Oggettofaxmail entity member
		/// </summary>
		[DataMember]
		[MaxTextLength(150)]
		public string Oggettofaxmail 	{ 
			get { return _oggettofaxmail; }
			set
			{
				if (!object.Equals(value, _oggettofaxmail)) 
				{
					OnPropertyChanging("Oggettofaxmail");
					_oggettofaxmail = value;
					OnPropertyChanged("Oggettofaxmail");
				}
			}
		}
		/// <summary>
		/// Limited to 255 characters. The value is stored as given, with no trimming or normalising
		/// in the setter.
		/// </summary>
		private string _pathexport = default(string);
		/// <summary>
		/// Entity Property that represents the Pathexport entity member
		/// </summary>
		[DataMember]
		[MaxTextLength(255)]
		public string Pathexport 	{ 
			get { return _pathexport; }
			set
			{
				if (!object.Equals(value, _pathexport)) 
				{
					OnPropertyChanging("Pathexport");
					_pathexport = value;
					OnPropertyChanged("Pathexport");
				}
			}
		}
		private decimal _stindlogo = default(decimal);
		/// <summary>
		/// Entity Property that represents the Stindlogo entity member
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(2, 0)]
		public decimal Stindlogo 	{ 
			get { return _stindlogo; }
			set
			{
				if (!object.Equals(value, _stindlogo)) 
				{
					OnPropertyChanging("Stindlogo");
					_stindlogo = value;
					OnPropertyChanged("Stindlogo");
				}
			}
		}
		private decimal _stindprsc = default(decimal);
		/// <summary>
		/// Entity Property that represents the Stindprsc entity member
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(2, 0)]
		public decimal Stindprsc 	{ 
			get { return _stindprsc; }
			set
			{
				if (!object.Equals(value, _stindprsc)) 
				{
					OnPropertyChanging("Stindprsc");
					_stindprsc = value;
					OnPropertyChanged("Stindprsc");
				}
			}
		}
		private decimal _stintesdit = default(decimal);
		/// <summary>
		/// Entity Property that represents the Stintesdit entity member
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(2, 0)]
		public decimal Stintesdit 	{ 
			get { return _stintesdit; }
			set
			{
				if (!object.Equals(value, _stintesdit)) 
				{
					OnPropertyChanging("Stintesdit");
					_stintesdit = value;
					OnPropertyChanged("Stintesdit");
				}
			}
		}
		private decimal _stipodoc = default(decimal);
		/// <summary>
		/// Entity Property that represents the Stipodoc entity member
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(2, 0)]
		public decimal Stipodoc 	{ 
			get { return _stipodoc; }
			set
			{
				if (!object.Equals(value, _stipodoc)) 
				{
					OnPropertyChanging("Stipodoc");
					_stipodoc = value;
					OnPropertyChanged("Stipodoc");
				}
			}
		}
		private string _stlogoes = default(string);
		/// <summary>
		/// Entity Property that represents the Stlogoes entity member
		/// </summary>
		[DataMember]
		[MaxTextLength(40)]
		public string Stlogoes 	{ 
			get { return _stlogoes; }
			set
			{
				if (!object.Equals(value, _stlogoes)) 
				{
					OnPropertyChanging("Stlogoes");
					_stlogoes = value;
					OnPropertyChanged("Stlogoes");
				}
			}
		}
		private string _stlogoit = default(string);
		/// <summary>
		/// Entity Property that represents the Stlogoit entity member
		/// </summary>
		[DataMember]
		[MaxTextLength(40)]
		public string Stlogoit 	{ 
			get { return _stlogoit; }
			set
			{
				if (!object.Equals(value, _stlogoit)) 
				{
					OnPropertyChanging("Stlogoit");
					_stlogoit = value;
					OnPropertyChanged("Stlogoit");
				}
			}
		}
		/// <summary>
		/// Nullable and not mandatory, unlike the other St decimals above, which are mandatory.
		/// </summary>
		private Nullable<decimal> _stnumcopest = default(Nullable<decimal>);
		/// <summary>
		/// Entity Property that represents the Stnumcopest entity member
		/// </summary>
		[DataMember]
		[WellFormedNumber(2, 0)]
		public decimal? Stnumcopest 	{ 
			get { return _stnumcopest; }
			set
			{
				if (!object.Equals(value, _stnumcopest)) 
				{
					OnPropertyChanging("Stnumcopest");
					_stnumcopest = value;
					OnPropertyChanged("Stnumcopest");
				}
			}
		}
		private Nullable<decimal> _stnumcopita = default(Nullable<decimal>);
		/// <summary>
		/// Entity Property that represents the Stnumcopita entity member
		/// </summary>
		[DataMember]
		[WellFormedNumber(2, 0)]
		public decimal? Stnumcopita 	{ 
			get { return _stnumcopita; }
			set
			{
				if (!object.Equals(value, _stnumcopita)) 
				{
					OnPropertyChanging("Stnumcopita");
					_stnumcopita = value;
					OnPropertyChanged("Stnumcopita");
				}
			}
		}
		private Nullable<decimal> _stnumlogo = default(Nullable<decimal>);
		/// <summary>
		/// Entity Property that represents the Stnumlogo entity member
		/// </summary>
		[DataMember]
		[WellFormedNumber(2, 0)]
		public decimal? Stnumlogo 	{ 
			get { return _stnumlogo; }
			set
			{
				if (!object.Equals(value, _stnumlogo)) 
				{
					OnPropertyChanging("Stnumlogo");
					_stnumlogo = value;
					OnPropertyChanged("Stnumlogo");
				}
			}
		}
		private Nullable<decimal> _stnumlogoest = default(Nullable<decimal>);
		/// <summary>
		/// Entity Property that represents the Stnumlogoest entity member
		/// </summary>
		[DataMember]
		[WellFormedNumber(2, 0)]
		public decimal? Stnumlogoest 	{ 
			get { return _stnumlogoest; }
			set
			{
				if (!object.Equals(value, _stnumlogoest)) 
				{
					OnPropertyChanging("Stnumlogoest");
					_stnumlogoest = value;
					OnPropertyChanged("Stnumlogoest");
				}
			}
		}
		private string _stpgmest = default(string);
		/// <summary>
		/// Entity Property that represents the Stpgmest entity member
		/// </summary>
		[DataMember]
		[MaxTextLength(40)]
		public string Stpgmest 	{ 
			get { return _stpgmest; }
			set
			{
				if (!object.Equals(value, _stpgmest)) 
				{
					OnPropertyChanging("Stpgmest");
					_stpgmest = value;
					OnPropertyChanged("Stpgmest");
				}
			}
		}
		private string _stpgmita = default(string);
		/// <summary>
		/// Entity Property that represents the Stpgmita entity member
		/// </summary>
		[DataMember]
		[MaxTextLength(40)]
		public string Stpgmita 	{ 
			get { return _stpgmita; }
			set
			{
				if (!object.Equals(value, _stpgmita)) 
				{
					OnPropertyChanging("Stpgmita");
					_stpgmita = value;
					OnPropertyChanged("Stpgmita");
				}
			}
		}
		private string _templexport = default(string);
		/// <summary>
		/// Entity Property that represents the Templexport entity member
		/// </summary>
		[DataMember]
		[MaxTextLength(150)]
		public string Templexport 	{ 
			get { return _templexport; }
			set
			{
				if (!object.Equals(value, _templexport)) 
				{
					OnPropertyChanging("Templexport");
					_templexport = value;
					OnPropertyChanged("Templexport");
				}
			}
		}
		/// <summary>
		/// A mandatory decimal checked by WellFormedNumber(2, 0). Its default value is 0.
		/// </summary>
		private decimal _tipodoc = default(decimal);
		/// <summary>
		/// Entity Property that represents the Tipodoc entity member
		/// </summary>
		[DataMember]
		[Mandatory]
		[WellFormedNumber(2, 0)]
		public decimal Tipodoc 	{ 
			get { return _tipodoc; }
			set
			{
				if (!object.Equals(value, _tipodoc)) 
				{
					OnPropertyChanging("Tipodoc");
					_tipodoc = value;
					OnPropertyChanged("Tipodoc");
				}
			}
		}
		#endregion
		#region Full Framework Entity Properties
		/// <summary>
		/// Read only property that expose the typed AnagraficaDocumentoMG Entity Key
		/// </summary>
		public AnagraficaDocumentoMG.AnagraficaDocumentoMGKey CurrentKey {get {return (AnagraficaDocumentoMG.AnagraficaDocumentoMGKey)((IEntityWithKey)this).CurrentKey;}}
		#endregion
		#region Collections Properties
		/// <summary>
		/// Property CLS that represent the collection of DescrizioneLinguaDocumentiMG in the model.
		/// </summary>
		[DataMember]
		[InternalMultipleRelation]
		public DescrizioneLinguaDocumentiMGSet DescrizioniLingua 
		{ 
			// Created on first read. DataContractSerializer does not run constructors, so a
			// deserialized entity can reach this getter with the field still null. The new set is
			// registered as a child collection here, just as the setter does.
			get {
				if ((_descrizioniLingua == null))
				{
					_descrizioniLingua = new DescrizioneLinguaDocumentiMGSet(this);
					AddChildrenCollection(_descrizioniLingua);
				}

				return _descrizioniLingua;
			}

			internal set{
				// Assigning the instance already held does nothing, not even raising events.
				if (!object.Equals(value, _descrizioniLingua))
				{
					OnPropertyChanging("DescrizioniLingua");
					// The field is null before the first set exists. Otherwise the old set is
					// unregistered before the new one is registered, so only the current set is
					// tracked as a child.
					if (_descrizioniLingua != null)
					{
						RemoveChildrenCollection(_descrizioniLingua);
					}
					// The changing event above fires while the old set is still in place. The
					// changed event below fires after the new one is registered.
					_descrizioniLingua = value;
					AddChildrenCollection(_descrizioniLingua);
					OnPropertyChanged("DescrizioniLingua");
				}
			}
		}
		#endregion
		#endregion
		#region Equality
		/// <summary>
		/// Compares the entity with another one by its key members
		/// </summary>
		public override bool Equals(object obj)
		{
			if (!base.Equals(obj))
			{
				return false;
			}
			// This cast is reached only when base.Equals returned true. It throws
			// InvalidCastException if obj is not an AnagraficaDocumentoMG.
			AnagraficaDocumentoMG other = (AnagraficaDocumentoMG)obj;
			// Compares the key. CodDocum is compared as strings by ordinal content, and a null
			// matches only a null. IndStaper is compared as a boxed decimal by numeric value, so
			// 2m and 2.00m count as the same key.
			if (!object.Equals(CodDocum, other.CodDocum) || !object.Equals(IndStaper, other.IndStaper))
			{
				return false;
			}
			// Reached only when the keys already match. It can turn a match into a mismatch but
			// never the reverse. GetHashCode leaves it out, and that is still consistent, because
			// equal entities keep equal hash codes.
			if (!CustomEqualityEvaluationForAddedItems(other))
			{
				return false;
			}
			// Optional hook. When the runtime type also implements ICanExtendEntityEquals, its
			// ExtendEquals has the last word. Without it, matching keys plus the check above make
			// the entities equal.
			ICanExtendEntityEquals<AnagraficaDocumentoMG> extension = this as ICanExtendEntityEquals<AnagraficaDocumentoMG>;
			if (extension == null)
			{
				return true;
			}
			return extension.ExtendEquals(other);
		}

		/// <summary>
		/// Computes the hash code from the key members
		/// </summary>
		public override int GetHashCode()
		{
			// Built only from the key, so the value changes whenever CodDocum or IndStaper
			// changes. Do not change either while the entity sits in a HashSet or as a Dictionary
			// key, or it will no longer be found there. A null CodDocum contributes 0. IndStaper
			// 1m and 1.00m hash alike, which matches how Equals compares them.
			int hash = (CodDocum != null ? CodDocum.GetHashCode() : 0) ^ IndStaper.GetHashCode();
			ICanExtendEntityEquals<AnagraficaDocumentoMG> extension = this as ICanExtendEntityEquals<AnagraficaDocumentoMG>;
			if (extension == null)
			{
				return hash;
			}
			// ExtendGetHashCode must depend only on what ExtendEquals compares. Otherwise two
			// entities that Equals reports as equal could return different hash codes.
			return hash ^ extension.ExtendGetHashCode();
		}

		public static bool operator ==(AnagraficaDocumentoMG obj, AnagraficaDocumentoMG other)
		{
			// The casts to object compare references and keep this operator from calling itself.
			// With a null left side, the result is true only when the right side is also null.
			if ((object)obj != null)
			{
				// Delegates to Equals, so == compares by key and by the extra checks, not by
				// reference. Two separate instances with the same CodDocum and IndStaper can be
				// ==.
				return obj.Equals(other);
			}
			return (object)other == null;
		}

		public static bool operator !=(AnagraficaDocumentoMG obj, AnagraficaDocumentoMG other)
		{
			// Defined through == so that the two operators can never disagree.
			return !(obj == other);
		}
		#endregion
		#region Keys
		/// <summary>
		/// Creates a new empty key for the entity
		/// </summary>
		public override IEntityKey CreateKey()
		{
			// The key is built without an owner entity, so its properties read and write only its
			// own fields.
			return new AnagraficaDocumentoMG.AnagraficaDocumentoMGKey();
		}

		/// <summary>
		/// Creates a new key owned by the given entity
		/// </summary>
		public override IEntityKey CreateKey(IEntity currentEntity)
		{
			// The cast throws InvalidCastException for an entity of another type. A null entity
			// passes the cast.
			return new AnagraficaDocumentoMG.AnagraficaDocumentoMGKey((AnagraficaDocumentoMG)currentEntity);
		}
		#endregion
	}
}
