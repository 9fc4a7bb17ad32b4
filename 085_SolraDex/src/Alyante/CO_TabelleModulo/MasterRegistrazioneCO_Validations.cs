/*
 * An empty class whose only member is a parameterless constructor.
 */
namespace SolraDex.Alyante.CO_TabelleModulo {
    
    
    public class MasterRegistrazioneCO_Validations {
        
        public MasterRegistrazioneCO_Validations() {
        }
    }
}
