using System;


namespace Ox.Framework.Sys.OxIO
{
    /// <summary>
    /// Fournira les informations sur un chemin de répertoir
    /// </summary>
 #pragma warning disable 1591 //  : MAX_Deprecat1
    public interface IITCDirInfo  
    {
        /// <summary>
        /// DirName, DirFullName and DirLink are separate views of the same path.
        /// </summary>
        string Name { get; }
        String DirName { get; }
        String DirFullName { get; }
        string DirLink { get; }
        bool Exists { get; }
    }
}
