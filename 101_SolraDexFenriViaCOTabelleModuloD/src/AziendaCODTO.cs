/*
 * Carries one AziendaCODTO record as a data contract. Ditta is its only non-nullable value-type
 * member, so it is always emitted, as 0 if never set. Every other member may be null.
 */
using System.Runtime.Serialization;
using SolraDex.AlyCE.Services.Common.DTO;

namespace SolraDex.FenriVia.CO_TabelleModulo.DTO
{
	[DataContract(Namespace = "")]
	public class AziendaCODTO : BaseDTO
	{
		public AziendaCODTO()
		{
		}

		[DataMember]
		public System.DateTime? Atecodata { get; set; }

		/// <summary>
		/// Backcolor is a nullable int, so null stays distinct from 0.
		/// </summary>
		[DataMember]
		public int? Backcolor { get; set; }

		[DataMember]
		public string Capleg { get; set; }

		[DataMember]
		public string Cbicodsia { get; set; }

		[DataMember]
		public string Cbipathfile { get; set; }

		[DataMember]
		public string Cfstabileorg { get; set; }

		[DataMember]
		public string Cittaleg { get; set; }

		/// <summary>
		/// These four dates are independent, and no ordering between them, such as Datainiatt
		/// before Datafinatt, is enforced here.
		/// </summary>
		[DataMember]
		public System.DateTime? Dataappbil { get; set; }

		[DataMember]
		public System.DateTime? Datafinatt { get; set; }

		[DataMember]
		public System.DateTime? Datainiatt { get; set; }

		[DataMember]
		public System.DateTime? Datatermbil { get; set; }

		[DataMember]
		public string Descratt { get; set; }

		[DataMember]
		public decimal Ditta { get; set; }

		[DataMember]
		public decimal? IdmediaCg99 { get; set; }

		[DataMember]
		public int? IdPolyedro { get; set; }

		[DataMember]
		public string IndIrleg { get; set; }

		[DataMember]
		public string Numidivaest { get; set; }

		[DataMember]
		public string Provleg { get; set; }
	}
}
