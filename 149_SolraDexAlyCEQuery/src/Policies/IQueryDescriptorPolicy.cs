/*
 * Policy with a hook taking the query, one taking query and result, and a node-usage check.
 */
using SolraDex.AlyCE.Protocol;

namespace SolraDex.AlyCE.Query.Policies
{
    public interface IQueryDescriptorPolicy
    {
        void ApplyBefore(QueryDescriptor query);

        void ApplyAfter(QueryDescriptor query, QueryResult result);

        bool IsNodeUsed(QueryDescriptor query, QueryDescriptorNode node);
    }
}
