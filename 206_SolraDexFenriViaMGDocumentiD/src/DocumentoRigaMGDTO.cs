using System.Runtime.Serialization;
using SolraDex.AlyCE.Services.Common.DTO;
using SolraDex.FenriVia.CO_TabelleModulo.DTO;
using SolraDex.FenriVia.CO_Extendibility.DTO;

namespace SolraDex.FenriVia.MG_Documenti.DTO
{
	/// <summary>
	/// A line of a document (DO30_DOCCORPO) with its children.
	/// </summary>
	[DataContract(Namespace = "")]
	public class DocumentoRigaMGDTO : BaseDTO
	{
		[DataMember]
		public string AlivacompCg28 { get; set; }

		[DataMember]
		public decimal? Altezza { get; set; }

		[DataMember]
		public short? AlyanteState { get; set; }

		[DataMember]
		public string Barcode { get; set; }

		[DataMember]
		public decimal? Base { get; set; }

		[DataMember]
		public decimal? Capacita { get; set; }

		[DataMember]
		public decimal? CausmagMg51 { get; set; }

		[DataMember]
		public string Cig { get; set; }

		[DataMember]
		public string CodabbFa02 { get; set; }

		[DataMember]
		public string CodartcampMg94 { get; set; }

		[DataMember]
		public string Codartcli { get; set; }

		[DataMember]
		public string Codartfor { get; set; }

		[DataMember]
		public string CoddepcolMg58 { get; set; }

		[DataMember]
		public string CoddepdistMg58 { get; set; }

		[DataMember]
		public string CoddepMg58 { get; set; }

		[DataMember]
		public decimal? CodfasePd12 { get; set; }

		[DataMember]
		public string CodgrucampMg94 { get; set; }

		[DataMember]
		public string CodpagCg62 { get; set; }

		[DataMember]
		public string CodschedaMg42 { get; set; }

		[DataMember]
		public decimal CodsedeCg31 { get; set; }

		[DataMember]
		public decimal Colli { get; set; }

		[DataMember]
		public decimal Costotot { get; set; }

		[DataMember]
		public decimal? CostototVal { get; set; }

		[DataMember]
		public string CpmerceCg24 { get; set; }

		[DataMember]
		public string Cup { get; set; }

		[DataMember]
		public string Descart { get; set; }

		[DataMember]
		public string Descartl { get; set; }

		[DataMember]
		public System.Guid Do30Guid { get; set; }

		[DataMember]
		public string Estdescart { get; set; }

		[DataMember]
		public string Estdescartl { get; set; }

		[DataMember]
		public decimal? Fatconv { get; set; }

		[DataMember]
		public decimal? Fatconvcf { get; set; }

		[DataMember]
		public int FlgAgggrupf { get; set; }

		[DataMember]
		public int FlgAggmagaz { get; set; }

		[DataMember]
		public decimal FlgAlivaeffvar { get; set; }

		[DataMember]
		public int FlgCaricpf { get; set; }

		[DataMember]
		public int FlgContribinteg { get; set; }

		[DataMember]
		public int FlgContribprev { get; set; }

		[DataMember]
		public int FlgDastgior { get; set; }

		[DataMember]
		public int? FlgEsclasspart { get; set; }

		[DataMember]
		public int FlgEsclscpiede { get; set; }

		[DataMember]
		public int FlgEsclspese { get; set; }

		[DataMember]
		public int FlgEsclstamp { get; set; }

		[DataMember]
		public int FlgEspldist { get; set; }

		[DataMember]
		public int FlgEst { get; set; }

		[DataMember]
		public int FlgEvasval { get; set; }

		[DataMember]
		public int FlgIvaagincl { get; set; }

		[DataMember]
		public int FlgIvacomp { get; set; }

		[DataMember]
		public int FlgIvandincl { get; set; }

		[DataMember]
		public int FlgIvaprincl { get; set; }

		[DataMember]
		public int FlgIvarid { get; set; }

		[DataMember]
		public int? FlgIvaverde { get; set; }

		[DataMember]
		public int FlgMovimacc { get; set; }

		[DataMember]
		public int FlgMovimdesc { get; set; }

		[DataMember]
		public int FlgMovimimp { get; set; }

		[DataMember]
		public decimal FlgNocamb { get; set; }

		[DataMember]
		public int FlgNoprov { get; set; }

		[DataMember]
		public int FlgOramin { get; set; }

		[DataMember]
		public int FlgPers { get; set; }

		[DataMember]
		public bool? FlgPriceDiscForce { get; set; }

		[DataMember]
		public bool FlgPrscvar { get; set; }

		[DataMember]
		public int FlgQtacontr { get; set; }

		[DataMember]
		public int FlgRitacc { get; set; }

		[DataMember]
		public int FlgRitenas { get; set; }

		[DataMember]
		public int FlgSpdefile { get; set; }

		[DataMember]
		public int FlgStamgior { get; set; }

		[DataMember]
		public int FlgStampdist { get; set; }

		[DataMember]
		public int FlgStetic { get; set; }

		[DataMember]
		public int FlgStpart { get; set; }

		[DataMember]
		public int? IdCo1a { get; set; }

		[DataMember]
		public decimal? IdconfbaseCm12 { get; set; }

		[DataMember]
		public decimal? IddisbaPd95 { get; set; }

		[DataMember]
		public decimal? IdmediaCg99 { get; set; }

		[DataMember]
		public decimal Impnetscp { get; set; }

		[DataMember]
		public decimal? ImpnetscpVal { get; set; }

		[DataMember]
		public decimal Importo { get; set; }

		[DataMember]
		public decimal Importoiva { get; set; }

		[DataMember]
		public decimal? ImportoivaVal { get; set; }

		[DataMember]
		public decimal? ImportoVal { get; set; }

		[DataMember]
		public byte Indaliqtipo { get; set; }

		[DataMember]
		public byte Indcalcpre1 { get; set; }

		[DataMember]
		public byte Indcalcpre2 { get; set; }

		[DataMember]
		public byte Indcalcprecf { get; set; }

		[DataMember]
		public byte Indcalcqta1 { get; set; }

		[DataMember]
		public byte Indcalcqta2 { get; set; }

		[DataMember]
		public byte Indcalcqtacf { get; set; }

		[DataMember]
		public byte Indcosvend { get; set; }

		[DataMember]
		public decimal Inddbcong { get; set; }

		[DataMember]
		public byte? Indinizfine { get; set; }

		[DataMember]
		public byte Indlisacqven { get; set; }

		[DataMember]
		public byte? Indlisfisso { get; set; }

		[DataMember]
		public byte? Indlisprior { get; set; }

		[DataMember]
		public byte Indmaguntot { get; set; }

		[DataMember]
		public byte Indmerceart62 { get; set; }

		[DataMember]
		public byte? Indomadestriv { get; set; }

		[DataMember]
		public decimal Indorigfabb { get; set; }

		[DataMember]
		public byte Indprovriga { get; set; }

		[DataMember]
		public byte Indtipodati { get; set; }

		[DataMember]
		public byte? Indtipoespkit { get; set; }

		[DataMember]
		public byte Indtipoomag { get; set; }

		[DataMember]
		public byte Indtiporiga { get; set; }

		[DataMember]
		public byte? Indtotaliz { get; set; }

		[DataMember]
		public byte Indvalorizdiba { get; set; }

		[DataMember]
		public decimal? Ivaag { get; set; }

		[DataMember]
		public decimal? Ivand { get; set; }

		[DataMember]
		public decimal? Ivapr { get; set; }

		[DataMember]
		public string LineaFa05 { get; set; }

		[DataMember]
		public decimal Magimp { get; set; }

		[DataMember]
		public decimal Magper1 { get; set; }

		[DataMember]
		public decimal Magper2 { get; set; }

		[DataMember]
		public decimal Margimplorscp { get; set; }

		[DataMember]
		public decimal Margimpnetscp { get; set; }

		[DataMember]
		public decimal Margmedlorscp { get; set; }

		[DataMember]
		public decimal Margmednetscp { get; set; }

		[DataMember]
		public decimal? Numlisfisso { get; set; }

		[DataMember]
		public decimal? Numlistcosvend { get; set; }

		[DataMember]
		public decimal? Numlistdiba { get; set; }

		[DataMember]
		public string NumregcolCo99 { get; set; }

		[DataMember]
		public decimal? Pesol { get; set; }

		[DataMember]
		public decimal? Peson { get; set; }

		[DataMember]
		public decimal Prezzo1 { get; set; }

		[DataMember]
		public decimal Prezzo1iva { get; set; }

		[DataMember]
		public decimal Prezzo2 { get; set; }

		[DataMember]
		public decimal Prezzo2iva { get; set; }

		[DataMember]
		public decimal? Prezzocf { get; set; }

		[DataMember]
		public decimal? Prezzocfiva { get; set; }

		[DataMember]
		public decimal? Profondita { get; set; }

		[DataMember]
		public decimal? Progconfcomm { get; set; }

		[DataMember]
		public decimal? Progpadre { get; set; }

		[DataMember]
		public decimal? Progpkit { get; set; }

		[DataMember]
		public decimal ProgrRiga { get; set; }

		[DataMember]
		public decimal? Progvisuasta { get; set; }

		[DataMember]
		public decimal? Pzconf { get; set; }

		[DataMember]
		public decimal Qta1 { get; set; }

		[DataMember]
		public decimal? Qta2 { get; set; }

		[DataMember]
		public decimal? Qtacf { get; set; }

		[DataMember]
		public decimal? Qtalib1 { get; set; }

		[DataMember]
		public decimal? Qtalib2 { get; set; }

		[DataMember]
		public decimal? Qtalib3 { get; set; }

		[DataMember]
		public decimal? Qtalib4 { get; set; }

		[DataMember]
		public decimal? Repartoreg { get; set; }

		[DataMember]
		public decimal Scimp { get; set; }

		[DataMember]
		public decimal Scper1 { get; set; }

		[DataMember]
		public decimal Scper2 { get; set; }

		[DataMember]
		public decimal Scper3 { get; set; }

		[DataMember]
		public decimal Scper4 { get; set; }

		[DataMember]
		public decimal Scper5 { get; set; }

		[DataMember]
		public decimal Scper6 { get; set; }

		[DataMember]
		public int? StagioneMg5t { get; set; }

		[DataMember]
		public string Svar1 { get; set; }

		[DataMember]
		public string Svar2 { get; set; }

		[DataMember]
		public decimal? Tara { get; set; }

		[DataMember]
		public string Um1 { get; set; }

		[DataMember]
		public string Um2 { get; set; }

		[DataMember]
		public string Umcapac { get; set; }

		[DataMember]
		public string Umcf { get; set; }

		[DataMember]
		public string Umpeso { get; set; }

		[DataMember]
		public string Umvolume { get; set; }

		[DataMember]
		public decimal? Vallib1 { get; set; }

		[DataMember]
		public decimal? Vallib2 { get; set; }

		[DataMember]
		public decimal? Vallib3 { get; set; }

		[DataMember]
		public decimal? Vallib4 { get; set; }

		[DataMember]
		public string ValutaCg08 { get; set; }

		[DataMember]
		public decimal? Volume { get; set; }

		[DataMember]
		public CodIvaCODTO CodIva { get; set; }

		[DataMember]
		public CodIvaCODTO CodIvaEff { get; set; }

		[DataMember]
		public StatoAttualeDTO StatoAttualeCO { get; set; }

		[DataMember]
		public DocumentoRigaCOINMGDTO DocumentoRigaCOINMG { get; set; }

		[DataMember]
		public DocumentoRigaProgettiMGDTO DocumentoRigaProgettiMG { get; set; }

		[DataMember]
		public DocumentoRigaProvvigioniMGDTO[] DocumentoRigaProvvigioniMG { get; set; }

		[DataMember]
		public DocumentoRigaRateiMGDTO DocumentoRigaRateiMG { get; set; }

		[DataMember]
		public DocumentoRigaOrdineMGDTO RigaOrdine { get; set; }

		[DataMember]
		public DocumentoRigaEstesaMGDTO[] RigaEstesa { get; set; }

		[DataMember]
		public DocumentoRigaLottoMGDTO[] RigaLotti { get; set; }

		[DataMember]
		public DocumentoRigaPersonalizzataMGDTO[] RigaPersonalizzata { get; set; }

		[DataMember]
		public DocumentoRigaRiferimentoMGDTO[] RigaRiferimenti { get; set; }
	}
}
