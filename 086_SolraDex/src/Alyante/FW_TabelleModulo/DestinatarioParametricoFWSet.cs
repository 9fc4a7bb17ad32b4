using System.Collections.Generic;
using SolraDex.AlyCE.DomainModel;
using System.Runtime.Serialization;

namespace SolraDex.Alyante.FW_TabelleModulo
{
	/// <summary>
	/// The Set type for the  <see cref="DestinatarioParametricoFWSet" /> .
	/// </summary>
	/// <summary> 
	/// Template: CS_CloudEnabledSet
	/// </summary>
	[DataContract]
	public class DestinatarioParametricoFWSet : EntityCollection<DestinatarioParametricoFW>
	{
		public DestinatarioParametricoFWSet() 
		{
		}

		public DestinatarioParametricoFWSet(List<DestinatarioParametricoFW> list) : base(list)
		{
		}

		#region entity property
		
		/// <summary>
		/// Unlike the other sets, there is no AttachEntity override here, so added items are not
		/// given a Parent by this class.
		/// </summary>
		public DestinatarioParametricoFWSet(BaseEntity entity) : base(entity) 
		{
		}
		
		#endregion
	}
}
