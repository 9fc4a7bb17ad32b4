/*
 * Data contract of five decimal members and one string, serialized with an empty XML namespace.
 */
namespace SolraDex.FenriVia.MG_TabelleModulo.DTO
{
    using System.Runtime.Serialization;

    using SolraDex.AlyCE.Services.Common.DTO;  
    
    [DataContract(Namespace = "")]
	public class ParametroMovimentazioneLottoMGDTO : BaseDTO
	{


		#region Properties

		
														
		[DataMember]
		public decimal DittaCg18 { get; set; }
	
														
		[DataMember]
		public decimal FlgAggprogval { get; set; }
	
														
		[DataMember]
		public decimal FlgNote { get; set; }
	
														
		[DataMember]
		public decimal IndGiacsca { get; set; }
	
														
		/// <summary>
		/// Decimal rather than integer, so fractional values serialize unchanged; it is 0 when
		/// unset.
		/// </summary>
		[DataMember]
		public decimal Prog { get; set; }
	
														
		/// <summary>
		/// The only string member, so it is the only one that can be null.
		/// </summary>
		[DataMember]
		public string Tipomov { get; set; }

		#endregion
	}
}
