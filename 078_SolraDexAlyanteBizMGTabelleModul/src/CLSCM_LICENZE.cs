/*
 * Declares a single method that maps a licence type string to a string result.
 */
namespace SolraDex.Alyante.Biz.MG_TabelleModulo
{
    interface CLSCM_LICENZE
    {
        string ControllaLicenzeSpeciali(string tipoLicenza);
    }
}
