/*
 * Companies get the shared business-object operations plus four paged id searches: by VAT, code,
 * email and phone. Each has skip and top defaults of 0 and 100.
 */
using System.Threading.Tasks;

namespace SolraDex.EasyCRM.EasyLink.Contracts.Proxies
{
    // ReSharper disable once InconsistentNaming
    public interface IWebApiClientCompaniesProxy :
        IWebApiClientBusinessObjectProxy
    {
        Task<long[]> FindIdsByVat(string vat, int skip = 0, int top = 100);
        Task<long[]> FindIdsByCode(string code, int skip = 0, int top = 100);
        Task<long[]> FindIdsByEmail(string email, int skip = 0, int top = 100);
        Task<long[]> FindIdsByPhone(string phone, int skip = 0, int top = 100);
    }
}
