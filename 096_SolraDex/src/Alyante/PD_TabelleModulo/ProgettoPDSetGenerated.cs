/*
 * Supplies the typed, data-contract-serializable collection of ProgettoPD entities on
 * EntityCollection, with an empty validations class. Its constructors forward to the base and add
 * no state.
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
	/// <summary>
	/// Unlike NodoPDSet, this set does not override AttachEntity, so it adds no parent linking of
	/// its own.
	/// </summary>
	[DataContract]
	public class ProgettoPDSet : EntityCollection<ProgettoPD> {

		public ProgettoPDSet() {
		}
		public ProgettoPDSet(List<ProgettoPD> list) : 
				base(list) {
		}
		public ProgettoPDSet(BaseEntity entity) : 
				base(entity) {
		}
	}


	public class ProgettoPD_Validations {

		public ProgettoPD_Validations() {
		}
	}
}
