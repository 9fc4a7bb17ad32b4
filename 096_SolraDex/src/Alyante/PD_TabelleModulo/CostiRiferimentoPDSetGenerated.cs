/*
 * Declares a serializable typed collection of CostiRiferimentoPD entities on top of
 * EntityCollection, along with an empty companion validations class. Each constructor only
 * forwards its argument to the matching base constructor, so storage and parent handling stay in
 * the base type.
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
	public class CostiRiferimentoPDSet : EntityCollection<CostiRiferimentoPD> {

		public CostiRiferimentoPDSet() {
		}
		/// <summary>
		/// The list goes to the base constructor unchanged; whether it is copied depends on
		/// EntityCollection.
		/// </summary>
		public CostiRiferimentoPDSet(List<CostiRiferimentoPD> list) : 
				base(list) {
		}
		public CostiRiferimentoPDSet(BaseEntity entity) : 
				base(entity) {
		}
	}


	public class CostiRiferimentoPD_Validations {

		public CostiRiferimentoPD_Validations() {
		}
	}
}
