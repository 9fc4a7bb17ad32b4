using System.Runtime.Serialization;
using SolraDex.AlyCE.Services.Common.DTO;

namespace SolraDex.FenriVia.MG_Documenti.DTO
{
	/// <summary>
	/// The totals of a document (DO13_DOCTOTALI).
	/// </summary>
	[DataContract(Namespace = "")]
	public class TotaleDocumentoMGDTO : BaseDTO
	{
		[DataMember]
		public decimal Abbuono { get; set; }

		[DataMember]
		public decimal? AbbuonoVal { get; set; }

		[DataMember]
		public decimal Acconto { get; set; }

		[DataMember]
		public decimal? AccontoVal { get; set; }

		[DataMember]
		public int FlgScpiedevar { get; set; }

		[DataMember]
		public decimal? Impaltrerit { get; set; }

		[DataMember]
		public decimal? ImpaltreritVal { get; set; }

		[DataMember]
		public decimal Imparrl96 { get; set; }

		[DataMember]
		public decimal? Imparrl96Val { get; set; }

		[DataMember]
		public decimal? Impcontrinteg { get; set; }

		[DataMember]
		public decimal? ImpcontrintegVal { get; set; }

		[DataMember]
		public decimal? Impcontrprevazie { get; set; }

		[DataMember]
		public decimal? ImpcontrprevazieVal { get; set; }

		[DataMember]
		public decimal? Impcontrprevperc { get; set; }

		[DataMember]
		public decimal? ImpcontrprevpercVal { get; set; }

		[DataMember]
		public decimal? Impenasage { get; set; }

		[DataMember]
		public decimal? ImpenasageVal { get; set; }

		[DataMember]
		public decimal? Impenasazie { get; set; }

		[DataMember]
		public decimal? ImpenasazieVal { get; set; }

		[DataMember]
		public decimal Imponibomag { get; set; }

		[DataMember]
		public decimal? ImponibomagVal { get; set; }

		[DataMember]
		public decimal? Impritacc { get; set; }

		[DataMember]
		public decimal? ImpritaccVal { get; set; }

		[DataMember]
		public decimal Ivaomag { get; set; }

		[DataMember]
		public decimal? IvaomagVal { get; set; }

		[DataMember]
		public decimal Marginedocumento { get; set; }

		[DataMember]
		public decimal? Scimpart26 { get; set; }

		[DataMember]
		public decimal? Scimpart26Val { get; set; }

		[DataMember]
		public decimal Scimpcassa { get; set; }

		[DataMember]
		public decimal? ScimpcassaVal { get; set; }

		[DataMember]
		public decimal Scimpmerce { get; set; }

		[DataMember]
		public decimal? ScimpmerceVal { get; set; }

		[DataMember]
		public decimal Scimpretroatt { get; set; }

		[DataMember]
		public decimal? ScimpretroattVal { get; set; }

		[DataMember]
		public decimal? Scpercart26 { get; set; }

		[DataMember]
		public decimal Scpercassa1 { get; set; }

		[DataMember]
		public decimal Scpercassa2 { get; set; }

		[DataMember]
		public decimal? Scpercassapag { get; set; }

		[DataMember]
		public decimal Scpermerce1 { get; set; }

		[DataMember]
		public decimal Scpermerce2 { get; set; }

		[DataMember]
		public decimal Scpermerce3 { get; set; }

		[DataMember]
		public decimal? Scpermercl { get; set; }

		[DataMember]
		public decimal? Scpermerpag1 { get; set; }

		[DataMember]
		public decimal? Scpermerpag2 { get; set; }

		[DataMember]
		public decimal Scperretroatt { get; set; }

		[DataMember]
		public decimal? TotapagareVal { get; set; }

		[DataMember]
		public decimal? TotcostoVal { get; set; }

		[DataMember]
		public decimal Totdocumento { get; set; }

		[DataMember]
		public decimal? TotdocumentoVal { get; set; }

		[DataMember]
		public decimal Totimponibile { get; set; }

		[DataMember]
		public decimal? TotimponibileVal { get; set; }

		[DataMember]
		public decimal Totiva { get; set; }

		[DataMember]
		public decimal? TotivaVal { get; set; }

		[DataMember]
		public decimal Totlordomerce { get; set; }

		[DataMember]
		public decimal? TotlordomerceVal { get; set; }

		[DataMember]
		public decimal Totmerce1 { get; set; }

		[DataMember]
		public decimal? Totmerce1Val { get; set; }

		[DataMember]
		public decimal Totmerce2 { get; set; }

		[DataMember]
		public decimal? Totmerce2Val { get; set; }

		[DataMember]
		public decimal Totmerce3 { get; set; }

		[DataMember]
		public decimal? Totmerce3Val { get; set; }

		[DataMember]
		public decimal Totmerce4 { get; set; }

		[DataMember]
		public decimal? Totmerce4Val { get; set; }

		[DataMember]
		public decimal Totnettomerce { get; set; }

		[DataMember]
		public decimal? TotnettomerceVal { get; set; }

		[DataMember]
		public decimal Totspbolli { get; set; }

		[DataMember]
		public decimal? TotspbolliVal { get; set; }

		[DataMember]
		public decimal Totspinc { get; set; }

		[DataMember]
		public decimal? TotspincVal { get; set; }

		[DataMember]
		public decimal Totspvar1 { get; set; }

		[DataMember]
		public decimal? Totspvar1Val { get; set; }

		[DataMember]
		public decimal Totspvar2 { get; set; }

		[DataMember]
		public decimal? Totspvar2Val { get; set; }

		[DataMember]
		public decimal Totspvar3 { get; set; }

		[DataMember]
		public decimal? Totspvar3Val { get; set; }

		[DataMember]
		public decimal Totspvar4 { get; set; }

		[DataMember]
		public decimal? Totspvar4Val { get; set; }

		[DataMember]
		public decimal TotaleCosto { get; set; }

		[DataMember]
		public decimal TotalePagare { get; set; }
	}
}
