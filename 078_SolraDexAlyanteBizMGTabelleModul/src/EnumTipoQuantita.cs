/*
 * Numbering starts at 1, so the zero default matches no member.
 */
namespace SolraDex.Alyante.Biz.MG_TabelleModulo
{
    enum EnumTipoQuantita
    {
        TipoQuantita1 = 1,
        TipoQuantita2 = 2,
        TipoQuantitaCF = 3,
    }
}
