/*
 * Carries one AnagraficaSezionale record as a data contract. The tab inside the namespace
 * declaration is ignored by C#, so the class shares the namespace of the other DTOs.
 */
using System.Runtime.Serialization;
using SolraDex.AlyCE.Services.Common.DTO;

namespace SolraDex.FenriVia.CO_TabelleModulo	.DTO
{
	[DataContract(Namespace = "")]
	public class AnagraficaSezionaleCODTO : BaseDTO
	{
		public AnagraficaSezionaleCODTO()
		{
		}

		[DataMember]
		public string Caustcoll { get; set; }

		[DataMember]
		public string Descsez { get; set; }

		[DataMember]
		public decimal DittaCg18 { get; set; }

		/// <summary>
		/// Idagentecoll and PuntovenCg7a are the only nullable value members, and null means no
		/// value.
		/// </summary>
		[DataMember]
		public int? Idagentecoll { get; set; }

		[DataMember]
		public decimal Idprov { get; set; }

		[DataMember]
		public decimal IndIntra1213 { get; set; }

		[DataMember]
		public decimal IndRegione { get; set; }

		[DataMember]
		public decimal IndTipologia { get; set; }

		[DataMember]
		public decimal? PuntovenCg7a { get; set; }

		[DataMember]
		public string Sezionale { get; set; }
	}
}
