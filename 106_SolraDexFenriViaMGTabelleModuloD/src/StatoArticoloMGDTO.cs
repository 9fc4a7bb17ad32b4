/*
 * Pairs a description string with a decimal indicator in a namespace-less data contract.
 */
namespace SolraDex.FenriVia.MG_TabelleModulo.DTO
{
    using System.Runtime.Serialization;

    using SolraDex.AlyCE.Services.Common.DTO;  
    
    [DataContract(Namespace = "")]
	public class StatoArticoloMGDTO : BaseDTO
	{


		#region Properties

		
														
		[DataMember]
		public string Descr { get; set; }
	
														
		/// <summary>
		/// Stays 0 if the element is absent on deserialization.
		/// </summary>
		[DataMember]
		public decimal IndStato { get; set; }
	
		#endregion
	}
}
