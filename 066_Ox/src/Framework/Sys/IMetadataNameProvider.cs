using System;
using System.Reflection;

namespace Ox.Framework.Sys
{
    using System;
    using System.Reflection;

    //INTERFACE Ox.Framework.Sys.IMetadataNameProvider;

    /// <summary>
    /// Provider de nom d'identificateur d'une meta donnée.
    /// </summary>
    public interface IMetadataNameProvider : IDisposable
    {
        /// <summary>
        /// Fourni le nom du composant depuis les meta données.
        /// </summary>
        /// <param name="metaData">Les meta données du type a nomé.</param>
        /// <returns></returns>
        string GetMetadataName(ICustomAttributeProvider metaData);
    }
}
