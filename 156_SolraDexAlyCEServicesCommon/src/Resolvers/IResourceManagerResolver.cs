/*
 * Finds one manager by resource name, or every manager for an entity name.
 */
namespace SolraDex.AlyCE.Services.Common.Resolvers
{
    public interface IResourceManagerResolver
    {
        IManager TryResolveResourceManager(string resourceName);

        IManager[] GetResourceManagersForEntityName(string entityName);
    }
}
