/*
 * Typed data-contract collection of AnagraficaIntermedioCO entities, whose three constructors only
 * forward to the EntityCollection base.
 */
namespace SolraDex.Alyante.CO_TabelleModulo{
	using System.Runtime.Serialization;
	using SolraDex.AlyCE.DomainModel;
	using SolraDex.AlyCE.Shared.Contracts.Model;
	
	[DataContract]
	public class AnagraficaIntermedioCOSet :  EntityCollection<AnagraficaIntermedioCO>
	{
		public AnagraficaIntermedioCOSet() : base()
		{
		}
		 
	 	public AnagraficaIntermedioCOSet(System.Collections.Generic.List<AnagraficaIntermedioCO> list) : base(list)
	 	{
	 	}
		
		/// <summary>
		/// Casting to IEntity selects the base constructor overload that takes an IEntity.
		/// </summary>
		public AnagraficaIntermedioCOSet(BaseEntity entity) : base((IEntity)entity)
		{
		}
	}
}
