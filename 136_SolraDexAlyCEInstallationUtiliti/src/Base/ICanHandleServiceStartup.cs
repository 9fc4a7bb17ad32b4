/*
 * Callbacks Startup invokes: silent when run non-interactively, UI when no service action is
 * requested.
 */
namespace SolraDex.AlyCE.InstallationUtilities.Base
{
    public interface ICanHandleServiceStartup
    {
        void HandleUIStartup(ICommandParameters parameters);
        void HandleSilentStartup(ICommandParameters parameters);
    }
}
