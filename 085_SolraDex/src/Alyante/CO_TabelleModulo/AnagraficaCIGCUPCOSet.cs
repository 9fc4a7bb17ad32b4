/*
 * Typed data-contract collection of AnagraficaCIGCUPCO entities, whose three constructors only
 * forward to the EntityCollection base.
 */
namespace SolraDex.Alyante.CO_TabelleModulo{
	using System.Runtime.Serialization;
	using SolraDex.AlyCE.DomainModel;
	using SolraDex.AlyCE.Shared.Contracts.Model;
	
	[DataContract]
	public class AnagraficaCIGCUPCOSet :  EntityCollection<AnagraficaCIGCUPCO>
	{
		public AnagraficaCIGCUPCOSet() : base()
		{
		}
		 
	 	public AnagraficaCIGCUPCOSet(System.Collections.Generic.List<AnagraficaCIGCUPCO> list) : base(list)
	 	{
	 	}
		
		/// <summary>
		/// Casting to IEntity selects the base constructor overload that takes an IEntity.
		/// </summary>
		public AnagraficaCIGCUPCOSet(BaseEntity entity) : base((IEntity)entity)
		{
		}
	}
}
