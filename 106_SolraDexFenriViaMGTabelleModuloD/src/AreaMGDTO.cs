/*
 * Holds one area record as five DataMember properties, which the DataContractSerializer writes
 * under an empty XML namespace along with BaseDTO's members.
 */
namespace SolraDex.FenriVia.MG_TabelleModulo.DTO
{
	using System;
	using System.Runtime.Serialization;
	using SolraDex.AlyCE.Services.Common.DTO;

	/// <summary>
	/// Serialized element names come from the property names, so the IDE1006 naming warning is
	/// suppressed rather than renaming the properties.
	/// </summary>
	[System.Diagnostics.CodeAnalysis.SuppressMessage("Style", "IDE1006:Benennungsstile", Justification = "DataContractName")]
	[DataContract(Namespace = "")]
	public class AreaMGDTO : BaseDTO
	{
		[DataMember]
		public String CodiceAreaMG { get; set; }
		
		[DataMember]
		public String Descrarea { get; set; }
		
		[DataMember]
		public Decimal DittaCg18 { get; set; }
		
		[DataMember]
		public String MacroareaMg07 { get; set; }
		
		[DataMember]
		public Decimal TipocfMg07 { get; set; }

		public AreaMGDTO()
		{ }
	}
}
