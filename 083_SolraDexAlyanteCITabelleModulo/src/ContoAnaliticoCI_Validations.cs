/*
 * Placeholder type with no members beyond its parameterless constructor.
 */
namespace SolraDex.Alyante.CI_TabelleModulo
{
    public class ContoAnaliticoCI_Validations
    {
        public  ContoAnaliticoCI_Validations() { }
    }
}
