/*
 * Tags get the shared business-object operations plus a paged id search by name.
 */
using System.Threading.Tasks;
using SolraDex.EasyCRM.EasyLink.Contracts.Proxies;

namespace SolraDex.EasyCRM.EasyLink.Contracts.Proxies
{
    public interface IWebApiClientTagsProxy :
        IWebApiClientBusinessObjectProxy
    {
        Task<long[]> FindIdsByName(string name, int skip = 0, int top = 100);
    }
}
