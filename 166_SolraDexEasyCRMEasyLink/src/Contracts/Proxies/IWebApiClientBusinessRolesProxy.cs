/*
 * Business roles get the shared business-object operations plus a paged id search by name.
 */
using System.Threading.Tasks;

namespace SolraDex.EasyCRM.EasyLink.Contracts.Proxies
{
    // ReSharper disable once InconsistentNaming
    public interface IWebApiClientBusinessRolesProxy :
        IWebApiClientBusinessObjectProxy
    {
        Task<long[]> FindIdsByName(string name, int skip = 0, int top = 100);
    }
}
