/*
 * Carries one agency record across a DataContractSerializer boundary. Every property is an opt-in
 * data member, so each one is written and read under its own property name.
 */
using System.Runtime.Serialization;
using SolraDex.AlyCE.Services.Common.DTO;

namespace SolraDex.FenriVia.CO_TabelleModulo.DTO
{
	/// <summary>
	/// An empty Namespace puts the serialized elements in no XML namespace.
	/// </summary>
	[DataContract(Namespace = "")]
	public class AgenziaCODTO : BaseDTO
	{
		public AgenziaCODTO()
		{
		}

		[DataMember]
		public decimal CodiceAgenziaCO { get; set; }

		[DataMember]
		public decimal CodBanca { get; set; }

		[DataMember]
		public string Descrizione { get; set; }

		[DataMember]
		public decimal? IdmediaCg99 { get; set; }

		[DataMember]
		public string Localita { get; set; }

		[DataMember]
		public string Prov { get; set; }

		/// <summary>
		/// The branch code (CodiceAgenziaCO of the entity).
		/// </summary>
		[DataMember]
		public decimal Codice { get; set; }
	}
}
