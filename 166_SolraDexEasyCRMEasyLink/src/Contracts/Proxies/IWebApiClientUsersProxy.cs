/*
 * User accounts have their own contract, outside the business-object operations. It offers paged
 * listing, lookup by CRM username or id, mapping between client and CRM usernames, and the current
 * account.
 */
using Newtonsoft.Json.Linq;
using System.Threading.Tasks;

namespace SolraDex.EasyCRM.EasyLink.Contracts.Proxies
{
    public interface IWebApiClientUsersProxy :
        IWebApiClientAuthenticatedProxy
    {
        Task<JArray> GetAllUsers(int skip = 0, int top = 100, params string[] fields);
        Task<long[]> GetAllUserIds(int skip = 0, int top = 100);

        Task<JObject> GetUser(string crmUsername);
        Task<JObject> GetUser(long id);

        /// <summary>
        /// Mapping works on usernames rather than numeric ids: a client-side name paired with a CRM
        /// username.
        /// </summary>
        Task<JObject> GetMappedUser(string clientUsername);
        Task MapUser(string clientUsername, string crmUsername);
        Task UnmapUser(string clientUsername, string crmUsername);
        Task ResetUsersMappings(string crmUsername);

        Task<JObject> GetMe();
    }
}
