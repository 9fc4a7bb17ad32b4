/*
 * Typed collection of McStockLotSerNumPD entities that can be created empty, from a list, or from
 * a BaseEntity, each argument passed unchanged to the EntityCollection base.
 */
namespace SolraDex.Alyante.PD_LorreLor
{
	using System.Collections.Generic;
	using System.Runtime.Serialization;
	using System.ComponentModel.DataAnnotations;
	using SolraDex.AlyCE.DomainModel;
	
	[System.Runtime.Serialization.DataContractAttribute()]
	public class McStockLotSerNumPDSet : EntityCollection<McStockLotSerNumPD>
	{
		
		public McStockLotSerNumPDSet() : 
				base()
		{
		}
		
		public McStockLotSerNumPDSet(List<McStockLotSerNumPD> list) : 
				base(list)
		{
		}
		
		public McStockLotSerNumPDSet(BaseEntity entity) : 
				base(entity)
		{
		}
	}
}
