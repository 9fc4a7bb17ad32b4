/*
 * Delete modes; Unspecified is zero and is the default when no mode is set.
 */
namespace SolraDex.EasyCRM.EasyLink.DataModels
{
    public enum DeleteMode
    {
        Unspecified = 0,
        Soft = 1,
        Hard = 2
    }
}
