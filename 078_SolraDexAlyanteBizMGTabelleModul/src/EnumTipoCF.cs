/*
 * Five counterpart kinds numbered 0 to 4; Cliente is the zero default.
 */
namespace SolraDex.Alyante.Biz.MG_TabelleModulo
{
    enum EnumTipoCF
    {
        Cliente = 0,
        Fornitore = 1,
        Produzione = 2,
        ContoLavPass = 3,
        ContoLavAtt = 4,
    }
}
