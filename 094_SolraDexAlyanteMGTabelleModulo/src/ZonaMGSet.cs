/*
 * Serializable collection of ZonaMG entities whose AttachEntity override links an attached zone to
 * the collection's owning AreaMG.
 */
using System.Runtime.Serialization;
using SolraDex.Alyante.MG_TabelleModulo;

namespace SolraDex.Alyante.MG_TabelleModulo
{
	[DataContract]
	public class ZonaMGSet : SolraDex.AlyCE.DomainModel.EntityCollection<ZonaMG>
	{
		
		public ZonaMGSet() {}
		
		public ZonaMGSet(System.Collections.Generic.List<ZonaMG> list) : base(list)
		{
		}
		
		public ZonaMGSet(AreaMG entity) : base(entity)
		{

		}
		
		public ZonaMGSet(SolraDex.AlyCE.DomainModel.BaseEntity entity) : base(entity)
		{

		}
		
		protected sealed override void AttachEntity(ZonaMG item)
		{
			// 'as' yields null when the owner is missing or not an AreaMG, and the item's Parent
			// then stays unchanged.
			var parent = ((SolraDex.AlyCE.DomainModel.IEntityCollection)this).ParentEntity as AreaMG;
			if (parent != null)
			{
				item.Parent = parent;
			}
		}
	}
}
