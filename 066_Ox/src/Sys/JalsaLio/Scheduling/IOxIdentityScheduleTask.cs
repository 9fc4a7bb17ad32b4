using System;
using Ox.Framework.Sys.PRISATROReflection;
using Ox.Framework.Sys.Utils;
using Ox.Sys.JalsaLio.Entity;
namespace Ox.Sys.JalsaLio.Scheduling
{
    /// <summary>
    /// Informations sur les taches d'execution
    /// </summary>
    public interface IOxIdentityScheduleTask : IITCIdInstance<string, IOxIdentityScheduleTask>,IDisposable
    {
        /// <summary>
        /// Nom du process
        /// </summary>
        string Name { get; }
        /// <summary>
        /// Recupere le label 
        /// </summary>
        string Libelle { get; }

        /// <summary>
        /// Le processus est en cours 
        /// </summary>
        bool IsBusy { get; }
    }
}
