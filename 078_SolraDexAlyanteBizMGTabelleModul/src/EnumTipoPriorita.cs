/*
 * Two priority kinds; PrioritaPrezziSconti is 0 and therefore the default.
 */
namespace SolraDex.Alyante.Biz.MG_TabelleModulo
{
    enum EnumTipoPriorita
    {
        PrioritaPrezziSconti = 0,
        PrioritaProvvigioni = 1,
    }
}
