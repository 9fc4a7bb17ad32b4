/*
 * Contract for the parsed options that Startup and InstallService read: which action to run, the
 * name, display name, description, start mode and account to register, and whether to run as
 * console or launch a debugger.
 */
namespace SolraDex.AlyCE.InstallationUtilities.Base
{
    public interface ICommandParameters
    {
        bool InstallService { get; set; }
        bool UninstallService { get; set; }
        bool StartService { get; set; }
        bool StopService { get; set; }
        
        string ServiceDescription { get; set; }
        string ServiceDisplayName { get; set; }
        string ServiceName { get; set; }
        string ServiceStartMode { get; set; }
        string ServiceAccount { get; set; }
        string ServiceAccountPwd { get; set; }

        bool AsConsoleMode { get; set; }
        bool DebugMode { get; set; }
    }
}
