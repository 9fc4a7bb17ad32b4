/*
 * Four price origins numbered 0 to 3; AccettazioneManuale is the zero default.
 */
namespace SolraDex.Alyante.Biz.MG_TabelleModulo
{
    enum EnumTipoPrezzo
    {
        AccettazioneManuale = 0,
        DaAnagraficaArticoloPrezzoNetto = 1,
        DaAnagraficaArticoloPrezzoLordo = 2,
        NonGestito = 3,
    }
}
