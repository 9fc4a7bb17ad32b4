/*
 * Plugin hook that receives a query descriptor together with its execution result.
 */
using SolraDex.AlyCE.Extension;
using SolraDex.AlyCE.Protocol;

namespace SolraDex.AlyCE.Query.Extension
{
    public interface IQueryDescriptorPostExecuteExtender : IQueryDescriptorExtender, IPluginExtension
    {
        void Apply(QueryDescriptor query, QueryResult result);
    }
}
