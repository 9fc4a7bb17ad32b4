/*
 * Declares an empty validation class for SquadraPD, adding no checks.
 */
namespace SolraDex.Alyante.PD_TabelleModulo
{
    public class SquadraPD_Validations
    {
    }
}
