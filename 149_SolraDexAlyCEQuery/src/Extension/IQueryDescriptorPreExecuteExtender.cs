/*
 * Plugin extension point that is handed a query descriptor alone, without any result.
 */
using SolraDex.AlyCE.Extension;

namespace SolraDex.AlyCE.Query.Extension
{
    public interface IQueryDescriptorPreExecuteExtender : IQueryDescriptorExtender, IPluginExtension
    {
        void Apply(QueryDescriptor query);
    }
}
