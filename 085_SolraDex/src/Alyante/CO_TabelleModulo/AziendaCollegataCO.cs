/*
 * Collection of AziendaCollegataCO items that links each attached item to its owning AziendaCO;
 * constructors just forward to EntityCollection.
 */
#pragma warning disable 1591

namespace SolraDex.Alyante.CO_TabelleModulo {
	using System;
	using System.Collections.Generic;
	using System.Runtime.Serialization;
	using SolraDex.AlyCE.DomainModel;


	[Serializable()]
	[DataContract]
	public class AziendaCollegataCOSet : EntityCollection<AziendaCollegataCO> {
	
		public AziendaCollegataCOSet() {}

		public AziendaCollegataCOSet(List<AziendaCollegataCO> list) : base(list) {}

		public AziendaCollegataCOSet(AziendaCO entity) : base(entity) {}
		public AziendaCollegataCOSet(BaseEntity entity) : base(entity) {}
	
		protected sealed override void AttachEntity(AziendaCollegataCO item) {
			// The as-cast yields null when the parent is missing or of another type, so Parent is
			// then left unchanged.
			var owner = ((IEntityCollection)this).ParentEntity as AziendaCO;
			if (owner != null) item.Parent = owner;
		}
	}

	[Serializable()]
	public class AziendaCollegataCO_Validations {
	}
}
#pragma warning restore 1591
