/*
 * Keeps DestinatarioMG entities in a data-contract collection. It can be built empty, from a list,
 * or under a parent entity, and it sets each attached item's Parent to the owning
 * CliForClassificazioniMG when the collection's parent is of that type.
 */
using System.Collections.Generic;
using SolraDex.AlyCE.DomainModel;
using System.Runtime.Serialization;

			namespace SolraDex.Alyante.MG_TabelleModulo
{
	#region DestinatarioMG
	[DataContract]
	public class DestinatarioMGSet : SolraDex.AlyCE.DomainModel.EntityCollection<DestinatarioMG>
	{
		public DestinatarioMGSet()
		{
		}

		public DestinatarioMGSet(List<DestinatarioMG> list)
			: base(list)
		{ }

		/// <summary>
		/// The typed overload hands the classification entity to the same base constructor as the
		/// BaseEntity overload.
		/// </summary>
		public DestinatarioMGSet(CliForClassificazioniMG entity)
				: base(entity)
		{ }
		public DestinatarioMGSet(BaseEntity entity)
			: base(entity)
		{ }

		protected sealed override void AttachEntity(DestinatarioMG item)
		{
			// When the parent is null or of another type, the cast yields null and the item's
			// Parent is left untouched.
			CliForClassificazioniMG origin = ((SolraDex.AlyCE.DomainModel.IEntityCollection)this).ParentEntity as CliForClassificazioniMG;
			if (origin != null)
			{
				item.Parent = origin;
			}
		}
	}

		public class DestinatarioMG_Validations
	{
		public DestinatarioMG_Validations() { }
	}
	#endregion
}
