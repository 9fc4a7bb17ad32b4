namespace SolraDex.AlyCE.Query.Extension
{
    /// <summary>
    /// Common base of the query plug-ins, which the registered-plugins policy loads by reflection
    /// and runs before (pre-execute) or after (post-execute) a query.
    /// </summary>
    public interface IQueryDescriptorExtender
    {
    }
}
