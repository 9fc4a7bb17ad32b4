/*
 * Exposes a read-only token string together with the AuthTokenMode that goes with it.
 */
namespace SolraDex.EasyCRM.EasyLink.DataModels.Authentication
{
    public interface IAuthTokenContainer
    {
        string AuthToken { get; }
        AuthTokenMode AuthTokenMode { get; }
    }
}
