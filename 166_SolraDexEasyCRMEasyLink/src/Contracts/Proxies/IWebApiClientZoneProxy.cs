/*
 * Zones get the shared business-object operations plus paged id searches by code, by description
 * and by parent zone id.
 */
using System.Threading.Tasks;

namespace SolraDex.EasyCRM.EasyLink.Contracts.Proxies
{
    // ReSharper disable once InconsistentNaming
    public interface IWebApiClientZoneProxy :
        IWebApiClientBusinessObjectProxy
    {
        Task<long[]> FindIdsByCode(string code, int skip = 0, int top = 100);
        Task<long[]> FindIdsByDescription(string description, int skip = 0, int top = 100);
        Task<long[]> FindIdsByParentId(long parentId, int skip = 0, int top = 100);
    }
}
