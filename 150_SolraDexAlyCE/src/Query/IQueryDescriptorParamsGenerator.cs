/*
 * Contract for computing a parameter's value for a given query descriptor.
 */
namespace SolraDex.AlyCE.Query
{
    public interface IQueryDescriptorParamsGenerator
    {
        object GetParameterValue(QueryDescriptor q, IQueryDescriptorParameter param);
    }
}
