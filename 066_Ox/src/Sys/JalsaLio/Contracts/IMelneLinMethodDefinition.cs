using System;
using Ox.Framework.Sys.Utils;
namespace Ox.Sys.JalsaLio.Contracts
{
    /// <summary>
    /// Descriptions des méthodes disponibles
    /// </summary>
    [System.Xml.Serialization.XmlRoot("WSMethodDefinition")]
    public interface IMelneLinMethodDefinition : _IMelneLinDefintion, IDisposable
    {

        /// <summary>
        /// Recupere les les identifiant de la consultation
        /// </summary>
        string OxIdentifier { get; }

        /// <summary>
        /// Recupere les les identifiant de la consultation
        /// </summary>
        int Identifier { get; }
    }
}
