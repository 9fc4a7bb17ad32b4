using System.Runtime.Serialization;
using SolraDex.AlyCE.Services.Common.DTO;

namespace SolraDex.FenriVia.MG_Documenti.DTO
{
	/// <summary>
	/// A lot of a document line (DO52_DOCCORPOLOT).
	/// </summary>
	[DataContract(Namespace = "")]
	public class DocumentoRigaLottoMGDTO : BaseDTO
	{
		[DataMember]
		public decimal? CausmagMg51 { get; set; }

		[DataMember]
		public decimal? CliforCg44 { get; set; }

		[DataMember]
		public string CodArtpfMg66 { get; set; }

		[DataMember]
		public string CodBagnomat { get; set; }

		[DataMember]
		public string CodConfezMg96 { get; set; }

		[DataMember]
		public string CodDepMg58 { get; set; }

		[DataMember]
		public string CodLottopfMg4g { get; set; }

		[DataMember]
		public string CodPallets { get; set; }

		[DataMember]
		public string CodProgPd14 { get; set; }

		[DataMember]
		public string CodSscc { get; set; }

		[DataMember]
		public decimal FlgNonpiuev { get; set; }

		[DataMember]
		public decimal? IdmediaCg99 { get; set; }

		[DataMember]
		public string Note { get; set; }

		[DataMember]
		public string NumregrifCo99 { get; set; }

		[DataMember]
		public string OpzionepfMg5e { get; set; }

		[DataMember]
		public decimal Prog { get; set; }

		[DataMember]
		public decimal ProgMg4f { get; set; }

		[DataMember]
		public decimal? ProgRifDo52 { get; set; }

		[DataMember]
		public decimal? ProgRigarifDo30 { get; set; }

		[DataMember]
		public decimal? Qta1 { get; set; }

		[DataMember]
		public decimal? Qta1cons { get; set; }

		[DataMember]
		public decimal? Qta2 { get; set; }

		[DataMember]
		public decimal? Qta2cons { get; set; }

		[DataMember]
		public System.DateTime? Scadenza { get; set; }

		[DataMember]
		public string Sernum { get; set; }

		[DataMember]
		public decimal? SotprogPd14 { get; set; }

		[DataMember]
		public decimal? TipocfCg44 { get; set; }

		[DataMember]
		public string UbicazcollMg97 { get; set; }

		[DataMember]
		public string UbicazMg97 { get; set; }
	}
}
