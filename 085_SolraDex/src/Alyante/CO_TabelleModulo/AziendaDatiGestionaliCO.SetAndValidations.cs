/*
 * Collection type for AziendaDatiGestionaliCO whose sealed AttachEntity ties each incoming item to
 * the AziendaCO that owns the set.
 */
#pragma warning disable 1591

namespace SolraDex.Alyante.CO_TabelleModulo {
	using System;
	using System.Collections.Generic;
	using System.Runtime.Serialization;
	using SolraDex.AlyCE.DomainModel;


	[Serializable()]
	[DataContract]
	public class AziendaDatiGestionaliCOSet : EntityCollection<AziendaDatiGestionaliCO> {
	
		public AziendaDatiGestionaliCOSet() {}

		public AziendaDatiGestionaliCOSet(List<AziendaDatiGestionaliCO> list) : base(list) {}

		public AziendaDatiGestionaliCOSet(AziendaCO entity) : base(entity) {}
		public AziendaDatiGestionaliCOSet(BaseEntity entity) : base(entity) {}
	
		/// <summary>
		/// Sealed, so no subclass can skip or change this parent assignment; an item added under an
		/// owner that is not an AziendaCO keeps its current Parent.
		/// </summary>
		protected sealed override void AttachEntity(AziendaDatiGestionaliCO item) {
			var owner = ((IEntityCollection)this).ParentEntity as AziendaCO;
			if (owner != null) item.Parent = owner;
		}
	}

	[Serializable()]
	public class AziendaDatiGestionaliCO_Validations {
	}
}
#pragma warning restore 1591
