/*
 * Priority records get the shared business-object operations plus a description id search, paged
 * with skip 0 and top 100.
 */
using System.Threading.Tasks;

namespace SolraDex.EasyCRM.EasyLink.Contracts.Proxies
{
    // ReSharper disable once InconsistentNaming
    public interface IWebApiClientAnagraphicPrioritiesProxy :
        IWebApiClientBusinessObjectProxy
    {
        Task<long[]> FindIdsByDescription(string description, int skip = 0, int top = 100);
    }
}
