/*
 * Declares an empty validation class for StatoProgettoPD, adding no checks.
 */
namespace SolraDex.Alyante.PD_TabelleModulo
{
    public class StatoProgettoPD_Validations
    {
    }
}
