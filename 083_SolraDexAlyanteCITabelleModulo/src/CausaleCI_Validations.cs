/*
 * Empty class with no rules, only a public parameterless constructor.
 */
namespace SolraDex.Alyante.CI_TabelleModulo
{
    public class CausaleCI_Validations
    {
        public  CausaleCI_Validations() { }
    }
}
