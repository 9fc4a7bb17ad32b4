using System.Collections.Generic;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.DynamicEntities;
using SolraDex.AlyCE.MetaData;
using SolraDex.AlyCE.MetaData.StaticMetaObjects;
using SolraDex.AlyCE.Shared;

namespace SolraDex.Alyante.CO_TabelleModulo
{
	#region class AgenziaCOSet
	/// <summary>
	/// Collection of AgenziaCO
	/// </summary>
	[System.Runtime.Serialization.DataContractAttribute()]
	public class AgenziaCOSet : EntityCollection<AgenziaCO>
	{
		
		/// <summary>
		/// AgenziaCOSet constructor
		/// </summary>
		public AgenziaCOSet ()
		:
			base()
		{}
		
		/// <summary>
		/// AgenziaCOSet constructor
		/// </summary>
		public AgenziaCOSet (List<AgenziaCO> list)
		:
			base(list)
		{}
		
		/// <summary>
		/// AgenziaCOSet constructor
		/// </summary>
		public AgenziaCOSet (BaseEntity entity)
		:
			base((IEntity)entity)
		{			
		}
	}
	#endregion
	#region class AgenziaCO_Validations
	/// <summary>
	/// Collection for AgenziaCO validations methods
	/// </summary>
	public class AgenziaCO_Validations
	{
		/// <summary>
		/// AgenziaCO_Validations constructor
		/// </summary>
		public AgenziaCO_Validations()
		{
		}
	}
	#endregion
}
