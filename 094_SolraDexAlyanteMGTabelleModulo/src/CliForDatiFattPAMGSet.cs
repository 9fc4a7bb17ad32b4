/*
 * Typed collection of CliForDatiFattPAMG entities whose constructors hand a list or a parent
 * entity straight to the base collection. When an item is attached, it takes the collection's
 * parent as its Parent.
 */
using SolraDex.AlyCE.DomainModel;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace SolraDex.Alyante.MG_TabelleModulo {

	[DataContract]
	public class CliForDatiFattPAMGSet : EntityCollection<CliForDatiFattPAMG> {
		public CliForDatiFattPAMGSet() {
		}

		public CliForDatiFattPAMGSet(List<CliForDatiFattPAMG> list)
			: base(list){
		}

		public CliForDatiFattPAMGSet(ClienteFornitoreMG entity)
			: base(entity){
		}

		public CliForDatiFattPAMGSet(BaseEntity entity)
			: base(entity){
		}

		/// <summary>
		/// Only a ClienteFornitoreMG parent is assigned; with no parent, or a parent of another
		/// type, the item's Parent stays unchanged.
		/// </summary>
		protected sealed override void AttachEntity(CliForDatiFattPAMG item){
			var p = (this as IEntityCollection).ParentEntity as ClienteFornitoreMG;
			if (p != null)
				item.Parent = p;
		}
	}
}
