/*
 * Declares a class whose only member is an empty parameterless constructor, so it holds no state.
 */
namespace SolraDex.Alyante.MG_TabelleModulo {
    public class ClassificazioneArticoloFittizioMG_Validations {
        
        public ClassificazioneArticoloFittizioMG_Validations() {

        }

    }
}
