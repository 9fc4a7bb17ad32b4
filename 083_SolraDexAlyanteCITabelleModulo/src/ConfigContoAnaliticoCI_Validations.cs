/*
 * Contains nothing but a public constructor that takes no arguments.
 */
namespace SolraDex.Alyante.CI_TabelleModulo
{
    public class ConfigContoAnaliticoCI_Validations
    {
        public  ConfigContoAnaliticoCI_Validations() { }
    }
}
