/*
 * Serializable contract pairing a text description with a one-byte indicator, with no XML
 * namespace.
 */
namespace SolraDex.FenriVia.MG_TabelleModulo.DTO
{
    using System.Runtime.Serialization;

    using SolraDex.AlyCE.Services.Common.DTO;  
    
    [DataContract(Namespace = "")]
	public class ClassificazioneArticoloFittizioMGDTO : BaseDTO
	{


		#region Properties

		
														
		[DataMember]
		public string Descr { get; set; }
	
														
		/// <summary>
		/// Typed as byte, so values run from 0 to 255.
		/// </summary>
		[DataMember]
		public byte IndFittizio { get; set; }
	
		#endregion
	}
}
