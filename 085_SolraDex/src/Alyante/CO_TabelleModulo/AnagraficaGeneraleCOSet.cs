/*
 * Typed data-contract collection of AnagraficaGeneraleCO entities, whose three constructors only
 * forward to the EntityCollection base.
 */
namespace SolraDex.Alyante.CO_TabelleModulo{
	using System.Runtime.Serialization;
	using SolraDex.AlyCE.DomainModel;
	using SolraDex.AlyCE.Shared.Contracts.Model;
	
	[DataContract]
	public class AnagraficaGeneraleCOSet :  EntityCollection<AnagraficaGeneraleCO>
	{
		public AnagraficaGeneraleCOSet() : base()
		{
		}
		 
	 	public AnagraficaGeneraleCOSet(System.Collections.Generic.List<AnagraficaGeneraleCO> list) : base(list)
	 	{
	 	}
		
		/// <summary>
		/// Casting to IEntity selects the base constructor overload that takes an IEntity.
		/// </summary>
		public AnagraficaGeneraleCOSet(BaseEntity entity) : base((IEntity)entity)
		{
		}
	}
}
