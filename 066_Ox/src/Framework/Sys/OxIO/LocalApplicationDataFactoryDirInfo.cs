using System;
using Ox.Framework.Sys.ITCIO;

namespace Ox.Framework.Sys.OxIO
{
    /// <summary>Un dossier de donnée local pour l'application dont le chemin configurable.
    /// <remarks>L'utilisation d'un tel dossier définit par la cible d'execution du programme
    /// <code>SpecialFolder.LocalApplicationData</code>
    /// </remarks>
    /// </summary>
    public sealed class LocalApplicationDataFactoryDirInfo : SpecialFolderFactoryDirInfo
    {
        #region DirInfoFactory members

        /// <summary>
        /// Points to the per-user application data folder that stays on this machine. Unlike
        /// ApplicationData, it is not part of a roaming profile.
        /// </summary>
        public override Environment.SpecialFolder SpecialFolder
        {
            get { return Environment.SpecialFolder.LocalApplicationData; }
        }

        #endregion DirInfoFactory members
    }
}
