/*
 * Manuale is 0 and the default; Automatica is 1 and DaFileEsterno is 2.
 */
namespace SolraDex.Alyante.Biz.MG_TabelleModulo
{
    enum EnumTipoVariazione
    {
        Manuale = 0,
        Automatica = 1,
        DaFileEsterno = 2,
    }
}
