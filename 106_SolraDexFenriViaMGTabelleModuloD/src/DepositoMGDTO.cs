/*
 * Holds a flat set of string, date and decimal values as a data contract with no logic, every
 * property marked for serialization next to the members inherited from BaseDTO.
 */
using System;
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
	/// DepositoMGDTO
	///<summary>
	[DataContract(Namespace = "")]
	public class DepositoMGDTO : BaseDTO
	{
		//// scalari //////////////////////////////////////////////
		[DataMember]
		public decimal? Capdep { get; set; }
		/// <summary>
		/// Strings stay null when omitted from incoming data, so CodDep and the other text fields
		/// may be null after deserialization.
		/// </summary>
		[DataMember]
		public string CodDep { get; set; }
		/// <summary>
		/// Dataatt is non-nullable and yields DateTime.MinValue when omitted, whereas Datacess is
		/// nullable and can come back null.
		/// </summary>
		[DataMember]
		public DateTime Dataatt { get; set; }
		[DataMember]
		public DateTime? Datacess { get; set; }
		[DataMember]
		public string Descrdep { get; set; }
		[DataMember]
		public string Faxnumdep { get; set; }
		[DataMember]
		public string IndEmail { get; set; }
		[DataMember]
		public string IndIdep { get; set; }
		[DataMember]
		public string Locdep { get; set; }
		[DataMember]
		public string Provdep { get; set; }
		[DataMember]
		public string Respdep { get; set; }
		[DataMember]
		public string Telnumdep { get; set; }
	}
}
