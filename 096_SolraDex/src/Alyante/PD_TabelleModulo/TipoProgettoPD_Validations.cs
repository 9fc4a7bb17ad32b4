/*
 * Declares an empty validation class for TipoProgettoPD, adding no checks.
 */
namespace SolraDex.Alyante.PD_TabelleModulo
{
    public class TipoProgettoPD_Validations
    {
    }
}
