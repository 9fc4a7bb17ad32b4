/*
 * Declares a search that returns base entities, and a count that takes the same request type.
 */
using SolraDex.AlyCE.Common;
using SolraDex.AlyCE.DomainModel;

namespace SolraDex.AlyCE.Dal
{
    public interface IDalSimpleSearchable
    {
        EntityCollection<BaseEntity> Search(SimpleSearchRequestInfo expression);
        int SearchCount(SimpleSearchRequestInfo expression);
    }
}
