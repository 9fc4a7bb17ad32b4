/*
 * Declares data-contract collections of PuntoVenditaCO and SedeCO entities, each buildable empty,
 * from a list or from one entity, plus a memberless validations class for each.
 */
using System.Collections.Generic;
using System.ComponentModel.DataAnnotations;
using System.Runtime.Serialization;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.Shared.Contracts;

namespace SolraDex.Alyante.CO_TabelleModulo
{
	#region PuntoVenditaCOSet

	[DataContract()]
	public class PuntoVenditaCOSet : EntityCollection<PuntoVenditaCO>
	{
		public PuntoVenditaCOSet()
		{
		}
    
		public PuntoVenditaCOSet(List<PuntoVenditaCO> list) : base(list) { }
    
		/// <summary>
		/// The cast to IEntity picks the base constructor overload that takes a single entity.
		/// </summary>
		public PuntoVenditaCOSet(BaseEntity entity) : base((IEntity)entity) { }
	}

	#endregion
	

	/// <summary>
	/// Declares no members, so it adds no validation rules.
	/// </summary>
	public class PuntoVenditaCO_Validations
	{
	}

	#region SedeCOSet

	[DataContract()]
	public class SedeCOSet : EntityCollection<SedeCO>
	{
		public SedeCOSet()
		{
		}
    
		public SedeCOSet(List<SedeCO> list) : base(list) { }
    
		public SedeCOSet(BaseEntity entity) : base((IEntity)entity) { }
	}

	#endregion
	

	public class SedeCO_Validations
	{
	}
}
