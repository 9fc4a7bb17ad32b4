using System.Runtime.Serialization;
using SolraDex.AlyCE.Services.Common.DTO;

namespace SolraDex.FenriVia.MG_Documenti.DTO
{
	/// <summary>
	/// A document type of the company (MG3G_DOCDITTA).
	/// </summary>
	[DataContract(Namespace = "")]
	public class AnagraficaDocumentoDittaMGDTO : BaseDTO
	{
		[DataMember]
		public string CausalecoinCi03 { get; set; }

		[DataMember]
		public string CausalecoincogeCi03 { get; set; }

		[DataMember]
		public string Causcont { get; set; }

		[DataMember]
		public string Causcontest { get; set; }

		[DataMember]
		public string Causcontintra { get; set; }

		[DataMember]
		public string Causcontintranocoge { get; set; }

		[DataMember]
		public string Causcontritac { get; set; }

		[DataMember]
		public string Causcontrsm { get; set; }

		[DataMember]
		public decimal? Causmag { get; set; }

		[DataMember]
		public decimal? Causmagcol { get; set; }

		[DataMember]
		public string Clsperspivot { get; set; }

		[DataMember]
		public string CodBloccoMg3k { get; set; }

		[DataMember]
		public string CodCaustraspMg13 { get; set; }

		[DataMember]
		public decimal? CodConfschetra { get; set; }

		[DataMember]
		public string CodDocumMg36 { get; set; }

		[DataMember]
		public string CodPagCg62 { get; set; }

		[DataMember]
		public string CodRischiodocMg2a { get; set; }

		[DataMember]
		public string Corpofaxmail { get; set; }

		[DataMember]
		public string DepdefaultMg58 { get; set; }

		[DataMember]
		public decimal DittaCg18 { get; set; }

		[DataMember]
		public string DocimpkitMg36 { get; set; }

		[DataMember]
		public string Esclst1Mg82 { get; set; }

		[DataMember]
		public string Esclst2Mg82 { get; set; }

		[DataMember]
		public string Esclst3Mg82 { get; set; }

		[DataMember]
		public string Esclst4Mg82 { get; set; }

		[DataMember]
		public byte FlgAcqggmrp { get; set; }

		[DataMember]
		public decimal FlgAggprezzo { get; set; }

		[DataMember]
		public byte FlgApautoimp { get; set; }

		[DataMember]
		public byte FlgApautosto { get; set; }

		[DataMember]
		public byte FlgArt62 { get; set; }

		[DataMember]
		public byte FlgArt62mono { get; set; }

		[DataMember]
		public decimal FlgBloccato { get; set; }

		[DataMember]
		public decimal FlgDavistare { get; set; }

		[DataMember]
		public decimal FlgEsclricpst { get; set; }

		[DataMember]
		public byte FlgExpattivo { get; set; }

		[DataMember]
		public byte FlgExpnonabil { get; set; }

		[DataMember]
		public byte FlgExpval { get; set; }

		[DataMember]
		public byte FlgFattb2b { get; set; }

		[DataMember]
		public byte FlgFattpa { get; set; }

		[DataMember]
		public decimal FlgGesblocchi { get; set; }

		[DataMember]
		public decimal FlgImpkit { get; set; }

		[DataMember]
		public decimal FlgLogoemail { get; set; }

		[DataMember]
		public decimal FlgLogoexppdf { get; set; }

		[DataMember]
		public decimal FlgLogofax { get; set; }

		[DataMember]
		public decimal FlgLogostampa { get; set; }

		[DataMember]
		public byte FlgLtacqanag { get; set; }

		[DataMember]
		public byte FlgLtprodanag { get; set; }

		[DataMember]
		public byte FlgLtprodciclo { get; set; }

		[DataMember]
		public decimal FlgMonitor { get; set; }

		[DataMember]
		public byte FlgProdggmrp { get; set; }

		[DataMember]
		public decimal FlgSchetra { get; set; }

		[DataMember]
		public decimal? FlgSt1 { get; set; }

		[DataMember]
		public decimal? FlgSt2 { get; set; }

		[DataMember]
		public decimal? FlgSt3 { get; set; }

		[DataMember]
		public decimal? FlgSt4 { get; set; }

		[DataMember]
		public string Fungencodcontr { get; set; }

		[DataMember]
		public long? IdcvenLp09 { get; set; }

		[DataMember]
		public long? IdestLp09 { get; set; }

		[DataMember]
		public long? IdintLp09 { get; set; }

		[DataMember]
		public long? IdintmacLp09 { get; set; }

		[DataMember]
		public long? IdLp09 { get; set; }

		[DataMember]
		public decimal? IdmediaCg99 { get; set; }

		[DataMember]
		public int? IdstipoCo5h { get; set; }

		[DataMember]
		public decimal IndAggclifor { get; set; }

		[DataMember]
		public decimal IndArrl96 { get; set; }

		[DataMember]
		public byte IndAttrest { get; set; }

		[DataMember]
		public decimal IndBanco { get; set; }

		[DataMember]
		public decimal IndBloartsuc { get; set; }

		[DataMember]
		public decimal IndBlocemisinv { get; set; }

		[DataMember]
		public decimal IndCalcimp { get; set; }

		[DataMember]
		public decimal IndCalcolli { get; set; }

		[DataMember]
		public decimal IndCalpesotot { get; set; }

		[DataMember]
		public decimal IndCalvolume { get; set; }

		[DataMember]
		public decimal IndCaustrasp { get; set; }

		[DataMember]
		public decimal IndCoincoge { get; set; }

		[DataMember]
		public decimal IndConsconf { get; set; }

		[DataMember]
		public decimal IndContrfido { get; set; }

		[DataMember]
		public decimal IndContrgiac { get; set; }

		[DataMember]
		public byte IndCostostest { get; set; }

		[DataMember]
		public byte IndCostostint { get; set; }

		[DataMember]
		public decimal IndCosvend { get; set; }

		[DataMember]
		public decimal IndDaconsolid { get; set; }

		[DataMember]
		public byte IndDataconsint { get; set; }

		[DataMember]
		public decimal IndDataprezzo { get; set; }

		[DataMember]
		public decimal IndDefpie { get; set; }

		[DataMember]
		public decimal IndDescont { get; set; }

		[DataMember]
		public decimal IndEsclst { get; set; }

		[DataMember]
		public decimal IndEspcamb { get; set; }

		[DataMember]
		public decimal IndEspldist { get; set; }

		[DataMember]
		public decimal IndEstdescart { get; set; }

		[DataMember]
		public decimal IndEvasval { get; set; }

		[DataMember]
		public byte IndExpformat { get; set; }

		[DataMember]
		public byte IndExpmode { get; set; }

		[DataMember]
		public byte IndExpopzioni { get; set; }

		[DataMember]
		public byte IndExport { get; set; }

		[DataMember]
		public byte IndFaxmailcorpo { get; set; }

		[DataMember]
		public byte IndFaxmailogg { get; set; }

		[DataMember]
		public byte IndGencodcontr { get; set; }

		[DataMember]
		public decimal IndGescomp { get; set; }

		[DataMember]
		public decimal IndGesdataora { get; set; }

		[DataMember]
		public decimal IndGrigliavarianti { get; set; }

		[DataMember]
		public byte IndIncl3k { get; set; }

		[DataMember]
		public byte IndInclivaag { get; set; }

		[DataMember]
		public byte IndInclivand { get; set; }

		[DataMember]
		public byte IndInclivapr { get; set; }

		[DataMember]
		public decimal IndLetmem { get; set; }

		[DataMember]
		public decimal IndLisfisso { get; set; }

		[DataMember]
		public byte IndListparest { get; set; }

		[DataMember]
		public byte IndListparint { get; set; }

		[DataMember]
		public byte IndListparintmac { get; set; }

		[DataMember]
		public decimal IndLisvenacq { get; set; }

		[DataMember]
		public decimal IndMemacc { get; set; }

		[DataMember]
		public decimal IndMemprogproge { get; set; }

		[DataMember]
		public byte IndModalitablm { get; set; }

		[DataMember]
		public decimal IndModregcoin { get; set; }

		[DataMember]
		public decimal IndMovubicaz { get; set; }

		[DataMember]
		public decimal IndNumcop { get; set; }

		[DataMember]
		public decimal IndPreordcl { get; set; }

		[DataMember]
		public decimal IndPreordfo { get; set; }

		[DataMember]
		public decimal IndQuafor { get; set; }

		[DataMember]
		public decimal IndRegacc { get; set; }

		[DataMember]
		public byte IndRegattrest { get; set; }

		[DataMember]
		public decimal IndRegcashf { get; set; }

		[DataMember]
		public decimal IndRegcesp { get; set; }

		[DataMember]
		public byte IndRegcodpag { get; set; }

		[DataMember]
		public decimal IndRegcoin { get; set; }

		[DataMember]
		public decimal IndRegcon { get; set; }

		[DataMember]
		public decimal IndRegec { get; set; }

		[DataMember]
		public decimal IndRegintra { get; set; }

		[DataMember]
		public decimal IndRegmagaz { get; set; }

		[DataMember]
		public decimal IndRegport { get; set; }

		[DataMember]
		public decimal IndRegprov { get; set; }

		[DataMember]
		public decimal IndRegritac { get; set; }

		[DataMember]
		public decimal IndRiordcorpo { get; set; }

		[DataMember]
		public decimal? IndSt1 { get; set; }

		[DataMember]
		public decimal? IndSt2 { get; set; }

		[DataMember]
		public decimal IndStscontr { get; set; }

		[DataMember]
		public byte IndTabpriorest { get; set; }

		[DataMember]
		public byte IndTabpriorint { get; set; }

		[DataMember]
		public byte IndTabpriorintmac { get; set; }

		[DataMember]
		public decimal IndTestprez { get; set; }

		[DataMember]
		public decimal IndTipoassacc { get; set; }

		[DataMember]
		public decimal IndTipoespl { get; set; }

		[DataMember]
		public decimal IndTipomovcoge { get; set; }

		[DataMember]
		public decimal IndTipoopintra { get; set; }

		[DataMember]
		public byte IndValfasi { get; set; }

		[DataMember]
		public decimal IndValorizdiba { get; set; }

		[DataMember]
		public decimal IndVisnoteart { get; set; }

		[DataMember]
		public decimal IndVisnotecli { get; set; }

		[DataMember]
		public string ModtrasfstMg3n { get; set; }

		[DataMember]
		public decimal? Numintbanco { get; set; }

		[DataMember]
		public decimal? Numlistcosvend { get; set; }

		[DataMember]
		public decimal? Numlistdiba { get; set; }

		[DataMember]
		public decimal? Numlisvenacq { get; set; }

		[DataMember]
		public string Oggettofaxmail { get; set; }

		[DataMember]
		public string Pathexport { get; set; }

		[DataMember]
		public string Sezdefault { get; set; }

		[DataMember]
		public string Simulazblm { get; set; }

		[DataMember]
		public decimal Stindlogo { get; set; }

		[DataMember]
		public decimal Stindprsc { get; set; }

		[DataMember]
		public decimal Stintesdit { get; set; }

		[DataMember]
		public string Stlogoes { get; set; }

		[DataMember]
		public string Stlogoit { get; set; }

		[DataMember]
		public decimal? Stnumcopest { get; set; }

		[DataMember]
		public decimal? Stnumcopita { get; set; }

		[DataMember]
		public decimal? Stnumlogo { get; set; }

		[DataMember]
		public decimal? Stnumlogoest { get; set; }

		[DataMember]
		public string Stpgmest { get; set; }

		[DataMember]
		public string Stpgmita { get; set; }

		[DataMember]
		public string Templexport { get; set; }

		[DataMember]
		public string TipocontCo01 { get; set; }
	}
}
