/*
 * Looks up an INotifyManager by application name and notification name.
 */
namespace SolraDex.AlyCE.Services.Common.Resolvers
{
    public interface INotifyManagerResolver
    {
        INotifyManager TryResolveNotifyManager(string appName, string notifyName);
    }
}
