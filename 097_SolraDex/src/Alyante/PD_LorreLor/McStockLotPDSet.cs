/*
 * Typed collection of McStockLotPD entities, created empty, from a list, or from a BaseEntity;
 * each constructor hands its argument unchanged to the EntityCollection base.
 */
namespace SolraDex.Alyante.PD_LorreLor
{
	using System.Collections.Generic;
	using System.Runtime.Serialization;
	using System.ComponentModel.DataAnnotations;
	using SolraDex.AlyCE.DomainModel;
	
	[System.Runtime.Serialization.DataContractAttribute()]
	public class McStockLotPDSet : EntityCollection<McStockLotPD>
	{
		
		public McStockLotPDSet() : 
				base()
		{
		}
		
		public McStockLotPDSet(List<McStockLotPD> list) : 
				base(list)
		{
		}
		
		public McStockLotPDSet(BaseEntity entity) : 
				base(entity)
		{
		}
	}
}
