/*
 * An empty class whose only member is a parameterless constructor.
 */
namespace SolraDex.Alyante.CO_TabelleModulo {
    
    
    public class VAnagraficaGeneraleCO_Validations {
        
        public VAnagraficaGeneraleCO_Validations() {
        }
    }
}
