/*
 * Holds a set of text values plus one decimal as a data contract with no logic, every property
 * marked for serialization together with the members from BaseDTO.
 */
using SolraDex.FenriVia.Common.Extensions;
using SolraDex.FenriVia.MG_TabelleModulo.DTO;
using SolraDex.FenriVia.CO_TabelleModulo.DTO;
using SolraDex.FenriVia.CG_TabelleModulo.DTO;
using SolraDex.FenriVia.CO_Extendibility.DTO;
using System.Runtime.Serialization;
using SolraDex.AlyCE.Services.Common.DTO;

namespace SolraDex.FenriVia.MG_TabelleModulo.DTO
{
	///<summary>
	/// DescrizioneArticoloMGDTO
	///<summary>
	[DataContract(Namespace = "")]
	public class DescrizioneArticoloMGDTO : BaseDTO
	{
		//// scalari //////////////////////////////////////////////
		[DataMember]
		public string CodArtMg66 { get; set; }
		[DataMember]
		public string Descart { get; set; }
		[DataMember]
		public string Descartest { get; set; }
		/// <summary>
		/// DittaCg18 is the only value type here, so it reads 0 when omitted, while every string
		/// property is null instead.
		/// </summary>
		[DataMember]
		public decimal DittaCg18 { get; set; }
		[DataMember]
		public string LinguaMg52 { get; set; }
		[DataMember]
		public string Noteart { get; set; }
		[DataMember]
		public string OpzioneMg5e { get; set; }
	}
}
