/*
 * Lists three price-update modes: both, manual only and automatic only.
 */
namespace SolraDex.Alyante.Biz.MG_TabelleModulo
{
    enum EnumAggiornamentoPrezzo
    {
        AutomaticaManuale = 0,
        SoloManuale = 1,
        SoloAutomatica = 2,
    }
}
