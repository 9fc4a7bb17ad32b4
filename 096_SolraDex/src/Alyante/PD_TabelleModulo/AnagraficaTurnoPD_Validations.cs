/*
 * Declares an empty validation class for AnagraficaTurnoPD, adding no checks.
 */
namespace SolraDex.Alyante.PD_TabelleModulo
{
    public class AnagraficaTurnoPD_Validations
    {
    }
}
