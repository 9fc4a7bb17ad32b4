using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Common;

namespace SolraDex.AlyCE.Biz.Policies
{
    /// <summary>
    /// This interface define a business layer policy double triggered
    /// </summary>
    public interface IBizPolicy
    {
        /// <summary>
        /// Both overloads belong to one policy: this one applies it to a single entity access by
        /// name and key, the other to a search request.
        /// </summary>
        void Apply(string entityName, BaseKey key);
        void Apply(SimpleSearchRequestInfo info);

    }
}
