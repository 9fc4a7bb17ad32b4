using System;
namespace Ox.Sys.JalsaLio.OxIO
{
    /// <summary>
    /// Interface d'accès à un objet fichier
    /// </summary>
    public interface IGetFileObject : IDisposable
    {
        /// <summary>
        /// geetter sur l'objet fichier reférencé
        /// </summary>
        IFileObject FileObject
        { get;}
    }
}
