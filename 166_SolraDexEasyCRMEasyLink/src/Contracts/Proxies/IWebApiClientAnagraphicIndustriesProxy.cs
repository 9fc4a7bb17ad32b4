/*
 * Extends the shared business-object proxy with an id search by description; skip and top default
 * to 0 and 100.
 */
using System.Threading.Tasks;

namespace SolraDex.EasyCRM.EasyLink.Contracts.Proxies
{
    // ReSharper disable once InconsistentNaming
    public interface IWebApiClientAnagraphicIndustriesProxy :
        IWebApiClientBusinessObjectProxy
    {
        Task<long[]> FindIdsByDescription(string description, int skip = 0, int top = 100);
    }
}
