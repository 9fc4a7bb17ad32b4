/*
 * Metadata companion class that the entity's static constructor registers.
 */
namespace SolraDex.Alyante.MG_TabelleModulo {
    
    
    public class CodiceListinoVenditaAcquistoMG_Validations {
        public CodiceListinoVenditaAcquistoMG_Validations() {
        }
    }
}
