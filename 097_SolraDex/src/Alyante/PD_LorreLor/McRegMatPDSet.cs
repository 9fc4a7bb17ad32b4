/*
 * Typed collection of McStockLotPD's sibling McRegMatPD entities that can be built empty, from a
 * list, or from a BaseEntity, passing each argument straight to the EntityCollection base.
 */
namespace SolraDex.Alyante.PD_LorreLor
{
	using System.Collections.Generic;
	using System.Runtime.Serialization;
	using System.ComponentModel.DataAnnotations;
	using SolraDex.AlyCE.DomainModel;
	
	[System.Runtime.Serialization.DataContractAttribute()]
	public class McRegMatPDSet : EntityCollection<McRegMatPD>
	{
		
		public McRegMatPDSet() : 
				base()
		{
		}
		
		public McRegMatPDSet(List<McRegMatPD> list) : 
				base(list)
		{
		}
		
		public McRegMatPDSet(BaseEntity entity) : 
				base(entity)
		{
		}
	}
}
