/*
 * Holds one category record shaped like AreaMGDTO, with three string and two decimal DataMember
 * properties serialized under no XML namespace.
 */
namespace SolraDex.FenriVia.MG_TabelleModulo.DTO
{
	using System;
	using System.Runtime.Serialization;
	using SolraDex.AlyCE.Services.Common.DTO;

	[System.Diagnostics.CodeAnalysis.SuppressMessage("Style", "IDE1006:Benennungsstile", Justification = "DataContractName")]
	[DataContract(Namespace = "")]
	public class CategoriaMGDTO : BaseDTO
	{
		[DataMember]
		public String Categ { get; set; }
		
		[DataMember]
		public String Descrcat { get; set; }
		
		[DataMember]
		public Decimal DittaCg18 { get; set; }
		
		[DataMember]
		public String MacrocatMg10 { get; set; }
		
		[DataMember]
		public Decimal TipocfMg10 { get; set; }

		/// <summary>
		/// Strings start as null and decimals as zero until set, so a fresh instance serializes
		/// those defaults.
		/// </summary>
		public CategoriaMGDTO()
		{ }
	}
}
