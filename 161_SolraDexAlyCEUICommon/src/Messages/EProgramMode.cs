/*
 * Explicit values keep each mode's number fixed even if the members are reordered.
 */
namespace SolraDex.AlyCE.UI.Common.Messages
{
    public enum EProgramMode
    {
        TsModify = 0,
        TsQbe = 1,
        TsInsert = 2
    }
}
