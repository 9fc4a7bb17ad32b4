using System;
using Ox.Framework.Sys.Utils;

namespace Ox.Sys.JalsaLio.Contracts
{
    #region MelneLinEntityDefinitionInterface

    /// <summary>
    /// interface qui définit les méthodes disponibles
    /// </summary>
    [System.Xml.Serialization.XmlRoot("WSDefinition")]
    public interface IMelneLinDefinition : _IMelneLinDefintion, IDisposable
    {
        /// <summary>
        /// Recuperer la collection des méthodes disponibles
        /// </summary>
        IMelneLinMethodDefinition[] WMethods { get; }
    }
    #endregion
}
