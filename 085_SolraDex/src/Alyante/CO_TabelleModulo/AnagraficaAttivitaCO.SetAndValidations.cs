using System.Collections.Generic;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.DynamicEntities;
using SolraDex.AlyCE.MetaData;
using SolraDex.AlyCE.MetaData.StaticMetaObjects;
using SolraDex.AlyCE.Shared;

namespace SolraDex.Alyante.CO_TabelleModulo
{
	#region class AnagraficaAttivitaCOSet
	/// <summary>
	/// Collection of AnagraficaAttivitaCO
	/// </summary>
	[System.Runtime.Serialization.DataContractAttribute()]
	public class AnagraficaAttivitaCOSet : EntityCollection<AnagraficaAttivitaCO>
	{
		
		/// <summary>
		/// AnagraficaAttivitaCOSet constructor
		/// </summary>
		public AnagraficaAttivitaCOSet ()
		:
			base()
		{}
		
		/// <summary>
		/// AnagraficaAttivitaCOSet constructor
		/// </summary>
		public AnagraficaAttivitaCOSet (List<AnagraficaAttivitaCO> list)
		:
			base(list)
		{}
		
		/// <summary>
		/// AnagraficaAttivitaCOSet constructor
		/// </summary>
		public AnagraficaAttivitaCOSet (BaseEntity entity)
		:
			base((IEntity)entity)
		{			
		}
	}
	#endregion
	#region class AnagraficaAttivitaCO_Validations
	/// <summary>
	/// Collection for AnagraficaAttivitaCO validations methods
	/// </summary>
	public class AnagraficaAttivitaCO_Validations
	{
		/// <summary>
		/// AnagraficaAttivitaCO_Validations constructor
		/// </summary>
		public AnagraficaAttivitaCO_Validations()
		{
		}
	}
	#endregion
}
