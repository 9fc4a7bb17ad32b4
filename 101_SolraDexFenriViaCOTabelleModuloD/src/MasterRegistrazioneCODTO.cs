/*
 * Carries a MasterRegistrazione header: the decimal Numreg plus two sets of user, group and
 * nullable date fields, the cre set and the var set.
 */
using System.Runtime.Serialization;
using SolraDex.AlyCE.Services.Common.DTO;

namespace SolraDex.FenriVia.CO_TabelleModulo.DTO
{
	[DataContract(Namespace = "")]
	public class MasterRegistrazioneCODTO : BaseDTO
	{
		public MasterRegistrazioneCODTO()
		{
		}

		/// <summary>
		/// Numreg is non-nullable, so an unset value is sent as 0.
		/// </summary>
		[DataMember]
		public decimal Numreg { get; set; }

		[DataMember]
		public string Utentecre { get; set; }

		[DataMember]
		public string Gruppocre { get; set; }

		[DataMember]
		public System.DateTime? Datacre { get; set; }

		[DataMember]
		public string Utentevar { get; set; }

		[DataMember]
		public string Gruppovar { get; set; }

		[DataMember]
		public System.DateTime? Datavar { get; set; }
	}
}
