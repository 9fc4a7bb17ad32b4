/*
 * Privacy types get the shared business-object operations plus a paged id search by code.
 */
using System.Threading.Tasks;

namespace SolraDex.EasyCRM.EasyLink.Contracts.Proxies
{
    // ReSharper disable once InconsistentNaming
    public interface IWebApiClientPrivacyTypesProxy :
        IWebApiClientBusinessObjectProxy
    {
        Task<long[]> FindIdsByCode(string code, int skip = 0, int top = 100);
    }
}
