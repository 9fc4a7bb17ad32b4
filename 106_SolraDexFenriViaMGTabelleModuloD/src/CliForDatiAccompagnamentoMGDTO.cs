/*
 * Groups several code strings and decimal values into one data contract. Each property is
 * serialized opt-in through its DataMember attribute, using the property name as the element name,
 * so renaming a property changes the wire format.
 */
namespace SolraDex.FenriVia.MG_TabelleModulo.DTO
{
    using System;
    using System.Runtime.Serialization;

    using SolraDex.AlyCE.Services.Common.DTO;  
    
    [DataContract(Namespace = "")]
	public class CliForDatiAccompagnamentoMGDTO : BaseDTO
	{


		#region Properties

		
														
		[DataMember]
		public string AspettoMg99 { get; set; }
	
														
		[DataMember]
		public decimal CliforCg44 { get; set; }
	
														
		[DataMember]
		public decimal DittaCg18 { get; set; }
	
														
		/// <summary>
		/// Nullable, so it can travel as null, unlike the plain decimal members, which default to
		/// 0.
		/// </summary>
		[DataMember]
		public Nullable<decimal> IdmediaCg99 { get; set; }
	
														
		[DataMember]
		public string ImballoMg95 { get; set; }
	
														
		[DataMember]
		public string PortoMg91 { get; set; }
	
														
		[DataMember]
		public string SpedizMg15 { get; set; }
	
														
		[DataMember]
		public decimal TipocfCg44 { get; set; }
	
														
		[DataMember]
		public string TipospedMg93 { get; set; }
	
														
		[DataMember]
		public string Vett1Mg14 { get; set; }
	
														
		[DataMember]
		public string Vett2Mg14 { get; set; }

		#endregion
	}
}
