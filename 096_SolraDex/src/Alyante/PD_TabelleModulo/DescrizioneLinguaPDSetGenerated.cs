/*
 * Gives DescrizioneLinguaPD entities a typed, data-contract-serializable collection derived from
 * EntityCollection, next to a validations class that holds nothing but a parameterless
 * constructor. It adds no behaviour beyond constructor forwarding.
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
	public class DescrizioneLinguaPDSet : EntityCollection<DescrizioneLinguaPD> {

		public DescrizioneLinguaPDSet() {
		}
		public DescrizioneLinguaPDSet(List<DescrizioneLinguaPD> list) : 
				base(list) {
		}
		/// <summary>
		/// Passes the entity straight to the base constructor; this type adds no check or link of
		/// its own for it.
		/// </summary>
		public DescrizioneLinguaPDSet(BaseEntity entity) : 
				base(entity) {
		}
	}


	public class DescrizioneLinguaPD_Validations {

		public DescrizioneLinguaPD_Validations() {
		}
	}
}
