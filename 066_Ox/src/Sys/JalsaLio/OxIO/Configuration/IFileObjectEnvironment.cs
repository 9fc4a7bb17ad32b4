using Ox.Framework.Sys.Utils;

namespace Ox.Sys.JalsaLio.OxIO.Configuration
{
    /// <summary>
    /// utiliser pour la configuration
    /// </summary>
    public interface IFileObjectEnvironment
    {
        /// <summary>
        /// Configuration de la factory des managers de flux
        /// </summary>
        IFactoryManagerStreamElement FactoryManagerStreamInfo
        { get; set;}
    }
}
