/*
 * Lists the three token modes; Bearer is zero, so an unset value means Bearer.
 */
namespace SolraDex.EasyCRM.EasyLink.DataModels.Authentication
{
    public enum AuthTokenMode
    {
        Bearer = 0,
        ApiKey = 1,
        Explicit = 2
    }
}
