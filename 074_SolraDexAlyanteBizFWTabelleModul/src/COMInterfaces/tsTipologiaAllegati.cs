/*
 * No explicit values: tsSingoloAllegato is 0 and tsAllegatiMultipli is 1.
 */
namespace SolraDex.Alyante.Biz.FW_TabelleModulo.COMInterfaces
{
    public enum tsTipologiaAllegati
    {
        tsSingoloAllegato,
        tsAllegatiMultipli
    }
}
