/*
 * Typed data-contract collection of AnagraficaSezionaleCO entities, whose three constructors only
 * forward to the EntityCollection base.
 */
namespace SolraDex.Alyante.CO_TabelleModulo{
	using System.Runtime.Serialization;
	using SolraDex.AlyCE.DomainModel;
	using SolraDex.AlyCE.Shared.Contracts.Model;
	
	[DataContract]
	public class AnagraficaSezionaleCOSet :  EntityCollection<AnagraficaSezionaleCO>
	{
		public AnagraficaSezionaleCOSet() : base()
		{
		}
		 
	 	public AnagraficaSezionaleCOSet(System.Collections.Generic.List<AnagraficaSezionaleCO> list) : base(list)
	 	{
	 	}
		
		/// <summary>
		/// Casting to IEntity selects the base constructor overload that takes an IEntity.
		/// </summary>
		public AnagraficaSezionaleCOSet(BaseEntity entity) : base((IEntity)entity)
		{
		}
	}
}
