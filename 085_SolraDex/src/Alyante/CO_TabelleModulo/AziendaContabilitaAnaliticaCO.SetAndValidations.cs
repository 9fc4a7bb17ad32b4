/*
 * Holds AziendaContabilitaAnaliticaCO items and sets each attached item's Parent to the AziendaCO
 * owning the collection; the paired validations class declares no rules.
 */
#pragma warning disable 1591

namespace SolraDex.Alyante.CO_TabelleModulo {
	using System;
	using System.Collections.Generic;
	using System.Runtime.Serialization;
	using SolraDex.AlyCE.DomainModel;


	[Serializable()]
	[DataContract]
	public class AziendaContabilitaAnaliticaCOSet : EntityCollection<AziendaContabilitaAnaliticaCO> {
	
		public AziendaContabilitaAnaliticaCOSet() {}

		public AziendaContabilitaAnaliticaCOSet(List<AziendaContabilitaAnaliticaCO> list) : base(list) {}

		/// <summary>
		/// A typed overload next to the BaseEntity one, so callers holding an AziendaCO bind to
		/// this signature; both pass the owner to the base.
		/// </summary>
		public AziendaContabilitaAnaliticaCOSet(AziendaCO entity) : base(entity) {}
		public AziendaContabilitaAnaliticaCOSet(BaseEntity entity) : base(entity) {}
	
		protected sealed override void AttachEntity(AziendaContabilitaAnaliticaCO item) {
			var owner = ((IEntityCollection)this).ParentEntity as AziendaCO;
			if (owner != null) item.Parent = owner;
		}
	}

	[Serializable()]
	public class AziendaContabilitaAnaliticaCO_Validations {
	}
}
#pragma warning restore 1591
