/*
 * Defines the typed collection for DipendentePD entities, serialized as a data contract and built
 * entirely on EntityCollection. The validations class declares no rules, only a parameterless
 * constructor.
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
	public class DipendentePDSet : EntityCollection<DipendentePD> {

		/// <summary>
		/// Runs only the base default constructor, so the initial state is whatever
		/// EntityCollection sets up.
		/// </summary>
		public DipendentePDSet() {
		}
		public DipendentePDSet(List<DipendentePD> list) : 
				base(list) {
		}
		public DipendentePDSet(BaseEntity entity) : 
				base(entity) {
		}
	}


	/// <summary>
	/// Has no members besides its constructor, so it enforces nothing for DipendentePD.
	/// </summary>
	public class DipendentePD_Validations {

		public DipendentePD_Validations() {
		}
	}
}
