using System;
using Ox.Framework.Sys.Utils;

namespace Ox.Sys.JalsaLio.Contracts
{
    /// <summary>
    /// en tête de définition
    /// </summary>
    [System.Xml.Serialization.XmlRoot("WSHeaderDefintion")]
    public interface _IMelneLinDefintion : IDisposable
    {
        /// <summary>
        /// Identifiant du services digitale
        /// </summary>
        int OxGroupeId { get; }
        /// <summary>
        /// Le nom du webservice
        /// </summary>
        string Name { get; }

        /// <summary>
        /// la version du webservices
        /// </summary>
        string Version { get; }
    }
}
