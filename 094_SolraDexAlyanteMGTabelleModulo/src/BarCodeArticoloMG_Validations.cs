/*
 * Declares a class whose only member is an empty parameterless constructor, so it holds no state.
 */
namespace SolraDex.Alyante.MG_TabelleModulo {
    public class BarCodeArticoloMG_Validations {
        
        public BarCodeArticoloMG_Validations() {

        }

    }
}
