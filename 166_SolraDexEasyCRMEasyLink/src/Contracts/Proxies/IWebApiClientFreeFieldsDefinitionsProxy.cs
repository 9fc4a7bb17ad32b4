/*
 * Free-field definitions have their own reduced contract, with no paging, mapping or external
 * reference. A definition can be read by id or listed per business-object type, given as an enum
 * or a name; create returns the new id.
 */
using System.Threading.Tasks;
using Newtonsoft.Json.Linq;
using SolraDex.EasyCRM.EasyLink.DataModels;

namespace SolraDex.EasyCRM.EasyLink.Contracts.Proxies
{
    // ReSharper disable once InconsistentNaming
    public interface IWebApiClientFreeFieldsDefinitionsProxy :
        IWebApiClientAuthenticatedProxy
    {
        Task<JObject> Get(long id);
        Task<JArray> Get(BusinessObjectType bot);
        Task<JArray> Get(string businessObjectTypeName);
        Task<long> Create(JObject definition);
        Task Update(JObject definition);
        Task Delete(long id);
    }
}
