/*
 * Typed collection of UfficioPAMG entities whose constructors pass a list or a parent entity to
 * the base collection.
 */
using SolraDex.AlyCE.DomainModel;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace SolraDex.Alyante.MG_TabelleModulo {

	[DataContract]
	public class UfficioPAMGSet : EntityCollection<UfficioPAMG> {
		public UfficioPAMGSet() {
		}

		public UfficioPAMGSet(List<UfficioPAMG> list)
			: base(list){
		}

		public UfficioPAMGSet(ClienteFornitoreMG entity)
			: base(entity){
		}

		public UfficioPAMGSet(BaseEntity entity)
			: base(entity){
		}

		/// <summary>
		/// Only a ClienteFornitoreMG parent is copied onto the item; a missing or differently typed
		/// parent leaves its Parent unchanged.
		/// </summary>
		protected sealed override void AttachEntity(UfficioPAMG item){
			var p = (this as IEntityCollection).ParentEntity as ClienteFornitoreMG;
			if (p != null)
				item.Parent = p;
		}
	}
}
