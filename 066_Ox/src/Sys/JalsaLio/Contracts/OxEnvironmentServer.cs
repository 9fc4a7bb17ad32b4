using System;
using Ox.Framework.Sys.Utils;

namespace Ox.Sys.JalsaLio.Contracts
{
    /// <summary>
    /// Environment d'execution des requettes
    /// </summary>
    [Serializable]
    public enum OxEnvironmentServer
    {
        /// <summary>
        /// Environment de test
        /// </summary>
        [EnumDescription("SandBox")]
        SandBox = 0,
        /// <summary>
        /// Environment de production
        /// </summary>
        [EnumDescription("Production")]
        Production = 1,
        /// <summary>
        /// Environment local
        /// </summary>
        [EnumDescription("Local")]
        Local = 2,

        /// <summary>
        /// Environment inconnu
        /// </summary>
		[EnumDescription("Unknown")]
        Unknown = -1
    }	
}
