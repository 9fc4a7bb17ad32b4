/*
 * Carries one address as a data contract, with a nested TipologiaIndirizzoCODTO array listing its
 * types. That array stays null when absent from the payload and may also arrive empty.
 */
using System.Runtime.Serialization;
using SolraDex.AlyCE.Services.Common.DTO;

namespace SolraDex.FenriVia.CO_TabelleModulo.DTO
{
	[DataContract(Namespace = "")]
	public class IndirizzoCODTO : BaseDTO
	{
		public IndirizzoCODTO()
		{
		}

		/// <summary>
		/// Id and CodiceCg16 are non-nullable ints, so an unset value is sent as 0.
		/// </summary>
		[DataMember]
		public int Id { get; set; }

		[DataMember]
		public int CodiceCg16 { get; set; }

		[DataMember]
		public string CodLinguaMg52 { get; set; }

		[DataMember]
		public string Ragsoc { get; set; }

		[DataMember]
		public string Via { get; set; }

		[DataMember]
		public string Numciv { get; set; }

		[DataMember]
		public string Cap { get; set; }

		[DataMember]
		public string Citta { get; set; }

		[DataMember]
		public string Pv { get; set; }

		[DataMember]
		public string ComanaCg01 { get; set; }

		[DataMember]
		public decimal? StatoCg07 { get; set; }

		/// <summary>
		/// IndirizzoCompleto and IndirizzoCompleto2 are stored members, not computed from Via,
		/// Numciv, Cap or Citta, so they can disagree with them.
		/// </summary>
		[DataMember]
		public string IndirizzoCompleto { get; set; }

		[DataMember]
		public string IndirizzoCompleto2 { get; set; }

		[DataMember]
		public string Telefono { get; set; }

		[DataMember]
		public string Email { get; set; }

		/// <summary>
		/// The types of the address (TipoIndirizzoCO).
		/// </summary>
		[DataMember]
		public TipologiaIndirizzoCODTO[] TipologieIndirizzi { get; set; }
	}
}
