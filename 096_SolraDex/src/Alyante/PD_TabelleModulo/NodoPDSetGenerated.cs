/*
 * Types the NodoPD collection and links attached nodes to their owning ProgettoPD. The sealed
 * AttachEntity override of the base attach hook copies the collection's parent into each node's
 * Parent.
 */
using System.Collections.Generic;
using System.Runtime.Serialization;
using SolraDex.AlyCE.Utility;
using SolraDex.AlyCE.Shared.Contracts;
using SolraDex.AlyCE.Data.Contracts;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.Services.Core;
using SolraDex.AlyCE.Services.DataContracts;
using SolraDex.AlyCE.Services.Metadata;
using SolraDex.Alyante.CO_Extendibility;
using SolraDex.Alyante.CO_Extendibility.BizComponents;
using SolraDex.Alyante.CI_TabelleModulo;
using SolraDex.Alyante.CI_TabelleModulo.BizComponents;
using SolraDex.Alyante.CO_TabelleModulo;
using SolraDex.Alyante.CO_TabelleModulo.BizComponents;

namespace SolraDex.Alyante.PD_TabelleModulo {
	[DataContract]
	public class NodoPDSet : EntityCollection<NodoPD> {

		public NodoPDSet() {
		}
		public NodoPDSet(List<NodoPD> list) : 
				base(list) {
		}
		/// <summary>
		/// The IEntity cast makes the call bind to the base constructor overload that takes
		/// IEntity.
		/// </summary>
		public NodoPDSet(ProgettoPD entity) : 
				base((IEntity)entity) {
		}

		public NodoPDSet(BaseEntity entity) : 
				base(entity) {
		}

		protected sealed override void AttachEntity(NodoPD item) {

			// The "as" cast gives null when the parent is missing or is not a ProgettoPD, and in
			// that case the item keeps its existing Parent.
			var cTestata = ((IEntityCollection)this).ParentEntity as ProgettoPD;

			if (cTestata != null) {
				item.Parent = cTestata;
			}
		}

	}


	public class NodoPD_Validations {

		public NodoPD_Validations() {
		}
	}
}
