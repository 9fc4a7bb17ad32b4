/*
 * Serializable contract holding a code string, a description string and a decimal value, each sent
 * under its property name with no XML namespace.
 */
namespace SolraDex.FenriVia.MG_TabelleModulo.DTO
{
    using System.Runtime.Serialization;

    using SolraDex.AlyCE.Services.Common.DTO;  
    
    [DataContract(Namespace = "")]
	public class CodiceListinoPiuArticoliMGDTO : BaseDTO
	{


		#region Properties

		
														
		[DataMember]
		public string Codice { get; set; }
	
														
		[DataMember]
		public string Descr { get; set; }
	
														
		[DataMember]
		public decimal DittaCg18 { get; set; }

		#endregion
	}
}
