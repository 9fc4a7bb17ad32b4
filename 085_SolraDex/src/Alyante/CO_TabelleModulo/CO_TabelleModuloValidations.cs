/*
 * Empty validation holders for the two entity types, with no rules or state.
 */
using SolraDex.AlyCE.DomainModel;

namespace SolraDex.Alyante.CO_TabelleModulo {
	#region AziendaBancaCO_Validations
	public class AziendaBancaCO_Validations {
		public AziendaBancaCO_Validations() { }
	}
	#endregion
	#region AziendaCO_Validations
	public class AziendaCO_Validations {
		public AziendaCO_Validations() { }
	}
	#endregion
}
