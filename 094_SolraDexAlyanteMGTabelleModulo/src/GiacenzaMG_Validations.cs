/*
 * Declares a class whose only member is an empty parameterless constructor.
 */
namespace SolraDex.Alyante.MG_TabelleModulo {

	public class GiacenzaMG_Validations {

		public GiacenzaMG_Validations(){
		}
	}
}
