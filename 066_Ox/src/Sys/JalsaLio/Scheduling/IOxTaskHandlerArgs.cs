using Ox.Framework.Sys.Interfaces;
using Ox.Sys.JalsaLio;
using Ox.Framework.Sys.Utils;

namespace Ox.Sys.JalsaLio.Scheduling
{
    /// <summary>
    /// Signature evenement
    /// </summary>
    /// <param name="sender"></param>
    /// <param name="args"></param>
    public delegate void OxTaskHandler(object sender, IOxTaskHandlerArgs args);

    /// <summary>
    /// Interface d'argument des taches passer en argument pour tous les process en cours
    /// </summary>
    public interface IOxTaskHandlerArgs:IOxObject
    {
        /// <summary>
        /// Identité du processus en cours 
        /// </summary>
        IOxIdentityScheduleTask Identity { get; }

        /// <summary>
        /// en pourcentage de don du process
        /// </summary>
        int ProgressPercentage { get; }
    }
}
