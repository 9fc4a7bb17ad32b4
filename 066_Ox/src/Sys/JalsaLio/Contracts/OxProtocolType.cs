using System;

namespace Ox.Sys.JalsaLio.Contracts
{
    /// <summary>
    /// Protocole utilisé pour l'appel du webservice
    /// </summary>
    [Serializable]
    public enum OxProtocolType
    {

        /// <summary>
        /// Non défini
        /// </summary>
        Undefined = 0, 
        /// <summary>
        /// Representation state transfer
        /// </summary>
        REST = 1, 

        /// <summary>
        /// Microsoft SOAP
        /// </summary>
        SOAP = 2, 
        /// <summary>
        /// Appel directement le service par assembly
        /// </summary>
        Assembly = 3
    } 
}
