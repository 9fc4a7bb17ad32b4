/*
 * A two-valued flag with No as 0 and Si as 1, so an unset value reads as No.
 */
namespace SolraDex.Alyante.Biz.MG_TabelleModulo
{
    enum EnumSiNo
    {
        No = 0,
        Si = 1,
    }
}
