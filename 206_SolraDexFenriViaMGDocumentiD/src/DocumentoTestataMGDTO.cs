using System.Runtime.Serialization;
using SolraDex.AlyCE.Services.Common.DTO;
using SolraDex.FenriVia.CO_TabelleModulo.DTO;
using SolraDex.FenriVia.CO_Extendibility.DTO;

namespace SolraDex.FenriVia.MG_Documenti.DTO
{
	/// <summary>
	/// A document (DO11_DOCTESTATA) with its lines, totals and the other data of its header.
	/// </summary>
	[DataContract(Namespace = "")]
	public class DocumentoTestataMGDTO : BaseDTO
	{
		[DataMember]
		public decimal Ditta { get; set; }

		[DataMember]
		public string NumReg { get; set; }

		[DataMember]
		public System.Guid Do11Guid { get; set; }

		[DataMember]
		public string DocumMg36 { get; set; }

		[DataMember]
		public System.DateTime Datareg { get; set; }

		[DataMember]
		public System.DateTime Datadoc { get; set; }

		[DataMember]
		public string Sezdoc { get; set; }

		[DataMember]
		public decimal Numdoc { get; set; }

		[DataMember]
		public decimal Annodoc { get; set; }

		[DataMember]
		public decimal? Tipodoc { get; set; }

		[DataMember]
		public decimal? Stipodoc { get; set; }

		[DataMember]
		public decimal? Tipodocnumeraz { get; set; }

		[DataMember]
		public decimal? DittacfCg44 { get; set; }

		[DataMember]
		public decimal? TipocfCg44 { get; set; }

		[DataMember]
		public decimal? CliforCg44 { get; set; }

		[DataMember]
		public decimal? Cliforfatt { get; set; }

		[DataMember]
		public string Clifordest { get; set; }

		[DataMember]
		public int? AnagblCg16 { get; set; }

		[DataMember]
		public decimal? Annopart { get; set; }

		[DataMember]
		public string Sezpart { get; set; }

		[DataMember]
		public decimal? Numpart { get; set; }

		[DataMember]
		public decimal? BancaCg12 { get; set; }

		[DataMember]
		public decimal? CodcabCg13 { get; set; }

		[DataMember]
		public decimal? ProgrEf08 { get; set; }

		[DataMember]
		public string CodpagCg62 { get; set; }

		[DataMember]
		public string CodivaCg28 { get; set; }

		[DataMember]
		public string ValutaCg08 { get; set; }

		[DataMember]
		public decimal? Cambio { get; set; }

		[DataMember]
		public System.DateTime? Datacambio { get; set; }

		[DataMember]
		public decimal? CausmagMg51 { get; set; }

		[DataMember]
		public decimal? CauprestCg15 { get; set; }

		[DataMember]
		public string Coddep { get; set; }

		[DataMember]
		public string Coddepcol { get; set; }

		[DataMember]
		public decimal CodsedeCg31 { get; set; }

		[DataMember]
		public string Cig { get; set; }

		[DataMember]
		public string Cup { get; set; }

		[DataMember]
		public decimal? CodanagcontatCo11 { get; set; }

		[DataMember]
		public string CodbloccoMg25 { get; set; }

		[DataMember]
		public decimal? CoddestcontatCo12 { get; set; }

		[DataMember]
		public string CodlineaPd01 { get; set; }

		[DataMember]
		public string CodnotrasfDo28 { get; set; }

		[DataMember]
		public string CodragMg24 { get; set; }

		[DataMember]
		public string CodrepPd07 { get; set; }

		[DataMember]
		public System.DateTime? Datafinevalid { get; set; }

		[DataMember]
		public System.DateTime? Datainiziopag { get; set; }

		[DataMember]
		public System.DateTime? Dataplafond { get; set; }

		[DataMember]
		public System.DateTime? Datatrasfcv { get; set; }

		[DataMember]
		public string Descraggcont { get; set; }

		[DataMember]
		public int FlgArrl96 { get; set; }

		[DataMember]
		public int FlgClifat { get; set; }

		[DataMember]
		public int FlgContivar { get; set; }

		[DataMember]
		public int FlgDaconsolid { get; set; }

		[DataMember]
		public int FlgDaticlfat { get; set; }

		[DataMember]
		public int FlgDavistare { get; set; }

		[DataMember]
		public int FlgDefpiede { get; set; }

		[DataMember]
		public int FlgDocbis { get; set; }

		[DataMember]
		public int FlgDocsospeso { get; set; }

		[DataMember]
		public int FlgDocstamp { get; set; }

		[DataMember]
		public int FlgEsclbollies { get; set; }

		[DataMember]
		public int FlgEst { get; set; }

		[DataMember]
		public int FlgEstratto { get; set; }

		[DataMember]
		public int FlgEvasval { get; set; }

		[DataMember]
		public int FlgMonetacon { get; set; }

		[DataMember]
		public int FlgNocamb { get; set; }

		[DataMember]
		public int FlgPackingst { get; set; }

		[DataMember]
		public int FlgPagnoscag { get; set; }

		[DataMember]
		public int FlgPartbis { get; set; }

		[DataMember]
		public int FlgPers { get; set; }

		[DataMember]
		public int FlgRiccontab { get; set; }

		[DataMember]
		public int FlgRicincas { get; set; }

		[DataMember]
		public int FlgScadvar { get; set; }

		[DataMember]
		public int FlgSospintento { get; set; }

		[DataMember]
		public int FlgSpbolli { get; set; }

		[DataMember]
		public int FlgSpincas { get; set; }

		[DataMember]
		public int FlgStampabloc { get; set; }

		[DataMember]
		public int FlgStorico { get; set; }

		[DataMember]
		public int FlgTaxliable { get; set; }

		[DataMember]
		public int FlgTradacv { get; set; }

		[DataMember]
		public int FlgUsetax { get; set; }

		[DataMember]
		public int FlgValfasi { get; set; }

		[DataMember]
		public int? IdCo1a { get; set; }

		[DataMember]
		public decimal? IdcontCo02 { get; set; }

		[DataMember]
		public decimal? IdmediaCg99 { get; set; }

		[DataMember]
		public int? IdMg28 { get; set; }

		[DataMember]
		public int? IdMg35 { get; set; }

		[DataMember]
		public decimal? Imporpagfix { get; set; }

		[DataMember]
		public byte Indconvclifat { get; set; }

		[DataMember]
		public byte Indcosvend { get; set; }

		[DataMember]
		public byte Indfattpa { get; set; }

		[DataMember]
		public byte Indgenerdoc { get; set; }

		[DataMember]
		public byte Indimporfix { get; set; }

		[DataMember]
		public byte Indincl3k { get; set; }

		[DataMember]
		public byte Indlisacqven { get; set; }

		[DataMember]
		public byte? Indlisfisso { get; set; }

		[DataMember]
		public byte Indmonetadoc { get; set; }

		[DataMember]
		public byte Indmonetasta { get; set; }

		[DataMember]
		public byte Indprovprez { get; set; }

		[DataMember]
		public byte Indspesecum { get; set; }

		[DataMember]
		public byte Indspesef1 { get; set; }

		[DataMember]
		public byte Indspesef2 { get; set; }

		[DataMember]
		public byte Indtipocodcf { get; set; }

		[DataMember]
		public byte Indtiporegiva { get; set; }

		[DataMember]
		public byte Indtrasfprev { get; set; }

		[DataMember]
		public byte Indvalorizdiba { get; set; }

		[DataMember]
		public byte Irs1099 { get; set; }

		[DataMember]
		public string LineaFa05 { get; set; }

		[DataMember]
		public decimal? Listmag { get; set; }

		[DataMember]
		public string Notedocum { get; set; }

		[DataMember]
		public decimal? Numautof { get; set; }

		[DataMember]
		public string Numdocorig { get; set; }

		[DataMember]
		public decimal? Numlisfisso { get; set; }

		[DataMember]
		public decimal? Numlistcosvend { get; set; }

		[DataMember]
		public decimal? Numlistdiba { get; set; }

		[DataMember]
		public string NumregcolCo99 { get; set; }

		[DataMember]
		public string OperatoreMg01 { get; set; }

		[DataMember]
		public string Prefsscc { get; set; }

		[DataMember]
		public string RiferammpaCg1n { get; set; }

		[DataMember]
		public string Sezautof { get; set; }

		[DataMember]
		public string Spesef1Mg04 { get; set; }

		[DataMember]
		public string Spesef2Mg04 { get; set; }

		[DataMember]
		public int? StagioneMg5t { get; set; }

		[DataMember]
		public string TaxareaNv01 { get; set; }

		[DataMember]
		public string Taxexemptionno { get; set; }

		[DataMember]
		public string Testofix1Mg62 { get; set; }

		[DataMember]
		public string Testofix2Mg62 { get; set; }

		[DataMember]
		public string Testoletint { get; set; }

		[DataMember]
		public decimal? Tiponumautof { get; set; }

		[DataMember]
		public string UfficiopaCg1m { get; set; }

		[DataMember]
		public System.DateTime? Lastchange { get; set; }

		[DataMember]
		public short? StatoRDA { get; set; }

		[DataMember]
		public byte? EsclusioneIvaTestata { get; set; }

		[DataMember]
		public byte? EsclusioneAgentiMultipli { get; set; }

		[DataMember]
		public bool? FlgLockOnDocExist { get; set; }

		[DataMember]
		public AnagraficaDocumentoDittaMGDTO AnagraficaDocumentoDitta { get; set; }

		[DataMember]
		public CodIvaCODTO CodIva { get; set; }

		[DataMember]
		public SedeCODTO Sede { get; set; }

		[DataMember]
		public StatoAttualeDTO StatoAttuale { get; set; }

		[DataMember]
		public DocumentoRigaMGDTO[] Righe { get; set; }

		[DataMember]
		public DocumentoTestataEstesaMGDTO[] TestataEstesa { get; set; }

		[DataMember]
		public DocumentoTestataPersonalizzataMGDTO[] TestataPersonalizzata { get; set; }

		[DataMember]
		public HeadingReferenceDocumentMGDTO[] HeadingReferenceDocumentMG { get; set; }

		[DataMember]
		public DocumentoTestataAgentiMGDTO[] DocumentoTestataAgentiMG { get; set; }

		[DataMember]
		public DocumentoTestataProvvigioniMGDTO[] DocumentoTestataProvvigioniMG { get; set; }

		[DataMember]
		public DocumentoTestataOrdiniMGDTO TestataOrdine { get; set; }

		[DataMember]
		public TotaleDocumentoMGDTO TotaliDocumento { get; set; }

		[DataMember]
		public DocumentoDatiAccompagnamentoMGDTO DocumentoDatiAccompagnamentoMG { get; set; }

		[DataMember]
		public DocumentoTestataRateiMGDTO DocumentoTestataRateiMG { get; set; }

		[DataMember]
		public DocumentoTestataProgettiMGDTO DocumentoTestataProgettiMG { get; set; }

		[DataMember]
		public decimal? Acconto { get; set; }

		[DataMember]
		public decimal? Abbuono { get; set; }
	}
}
