/*
 * Declares an empty type; only a parameterless constructor exists.
 */
namespace SolraDex.Alyante.CI_TabelleModulo
{
    public class ControlloContoCI_Validations
    {
        public  ControlloContoCI_Validations() { }
    }
}
