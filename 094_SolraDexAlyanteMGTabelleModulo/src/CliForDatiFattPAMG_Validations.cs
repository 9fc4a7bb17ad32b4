/*
 * Declares a class whose only member is an empty parameterless constructor.
 */
namespace SolraDex.Alyante.MG_TabelleModulo {

	public class CliForDatiFattPAMG_Validations {

		public CliForDatiFattPAMG_Validations(){
		}
	}
}
