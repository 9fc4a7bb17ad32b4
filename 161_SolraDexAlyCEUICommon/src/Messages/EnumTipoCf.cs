/*
 * Cliente is 0 and therefore the default value; Fornitore is 1.
 */
namespace SolraDex.AlyCE.UI.Common.Messages
{
    public enum EnumTipoCf
    {
        Cliente = 0,
        Fornitore = 1
    }
}
