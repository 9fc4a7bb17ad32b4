/*
 * Carries one CodIva record as a data contract. Codice is a string here, unlike the decimal Codice
 * of SedeCODTO or StatoEsteroCODTO, so its values are text rather than numbers.
 */
using System.Runtime.Serialization;
using SolraDex.AlyCE.Services.Common.DTO;

namespace SolraDex.FenriVia.CO_TabelleModulo.DTO
{
	[DataContract(Namespace = "")]
	public class CodIvaCODTO : BaseDTO
	{
		public CodIvaCODTO()
		{
		}

		[DataMember]
		public decimal? Aliqivavent { get; set; }

		[DataMember]
		public string Annotazioni { get; set; }

		[DataMember]
		public string Codiceagr { get; set; }

		[DataMember]
		public string Codice { get; set; }

		[DataMember]
		public decimal CodPlafond { get; set; }

		[DataMember]
		public string Descrizione { get; set; }

		/// <summary>
		/// Every Flg member here is a non-nullable decimal except FlgMossgest and FlgMossrid, which
		/// are byte. Unset flags serialize as 0.
		/// </summary>
		[DataMember]
		public decimal FlgAgri { get; set; }

		[DataMember]
		public decimal FlgAllclifor { get; set; }

		[DataMember]
		public decimal FlgAutoue { get; set; }

		[DataMember]
		public decimal FlgCorrVent { get; set; }

		[DataMember]
		public decimal FlgEscludiblacklist { get; set; }

		[DataMember]
		public decimal FlgIndet { get; set; }

		[DataMember]
		public decimal FlgIvaedit { get; set; }

		[DataMember]
		public decimal FlgMonofasersm { get; set; }

		[DataMember]
		public byte FlgMossgest { get; set; }

		[DataMember]
		public byte FlgMossrid { get; set; }

		[DataMember]
		public decimal FlgNotvar { get; set; }

		[DataMember]
		public decimal FlgSospimp { get; set; }

		[DataMember]
		public decimal? IdmediaCg99 { get; set; }

		[DataMember]
		public decimal Idprov { get; set; }

		[DataMember]
		public decimal? Impostamonofasersm { get; set; }

		[DataMember]
		public decimal Indtipopart { get; set; }

		[DataMember]
		public decimal? MosscodCg07 { get; set; }

		[DataMember]
		public decimal? Mossperc { get; set; }

		[DataMember]
		public string Note { get; set; }

		/// <summary>
		/// The Perc members and Mossperc are nullable decimals with no range check, and null means
		/// the value was not given.
		/// </summary>
		[DataMember]
		public decimal? Percforf { get; set; }

		[DataMember]
		public decimal? Percindet { get; set; }

		[DataMember]
		public decimal? Perciva { get; set; }

		[DataMember]
		public decimal? Percmonofasersm { get; set; }

		/// <summary>
		/// Tipologia is non-nullable, so it is sent as 0 when unset.
		/// </summary>
		[DataMember]
		public decimal Tipologia { get; set; }
	}
}
