/*
 * NonDefinito is -1, so the zero default is InUso and not undefined.
 */
namespace SolraDex.Alyante.Biz.MG_TabelleModulo
{
    enum EnumTipoListino
    {
        NonDefinito = -1,
        InUso = 0,
        ADecorrere = 1,
    }
}
