/*
 * Contacts get the shared business-object operations plus paged id searches by email, by code, and
 * by first name together with surname.
 */
using System.Threading.Tasks;

namespace SolraDex.EasyCRM.EasyLink.Contracts.Proxies
{
    // ReSharper disable once InconsistentNaming
    public interface IWebApiClientContactsProxy :
        IWebApiClientBusinessObjectProxy
    {
        Task<long[]> FindIdsByEmail(string email, int skip = 0, int top = 100);
        Task<long[]> FindIdsByCode(string code, int skip = 0, int top = 100);
        Task<long[]> FindIdsByNameAndSurname(string firstName, string surname, int skip = 0, int top = 100);
    }
}
