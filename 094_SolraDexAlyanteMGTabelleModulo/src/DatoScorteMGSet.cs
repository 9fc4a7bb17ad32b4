/*
 * Keeps DatoScorteMG entities in a data-contract collection. It can be built empty, from a list,
 * or under a parent entity, and it links each attached item to its owning ArticoloMG when the
 * collection's parent is one.
 */
using System.Collections.Generic;
using SolraDex.AlyCE.DomainModel;
using System.Runtime.Serialization;

			namespace SolraDex.Alyante.MG_TabelleModulo
{
	#region DatoScorteMG
	[DataContract]
	public class DatoScorteMGSet : SolraDex.AlyCE.DomainModel.EntityCollection<DatoScorteMG>
	{
		public DatoScorteMGSet()
		{
		}

		public DatoScorteMGSet(List<DatoScorteMG> list)
			: base(list)
		{ }

		public DatoScorteMGSet(ArticoloMG entity)
				: base(entity)
		{ }
		public DatoScorteMGSet(BaseEntity entity)
			: base(entity)
		{ }

		protected sealed override void AttachEntity(DatoScorteMG item)
		{
			// The parent is read through the IEntityCollection interface. When it is null or not
			// an ArticoloMG, the item's Parent stays as it was.
			ArticoloMG origin = ((SolraDex.AlyCE.DomainModel.IEntityCollection)this).ParentEntity as ArticoloMG;
			if (origin != null)
			{
				item.Parent = origin;
			}
		}
	}

		public partial class DatoScorteMG_Validations
	{
		public DatoScorteMG_Validations() { }
	}
	#endregion
}
