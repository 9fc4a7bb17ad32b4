using System;
using Ox.Framework.Sys.Utils;
using Ox.Sys.JalsaLio.Entity.Services;

namespace Ox.Sys.JalsaLio.Helpers
{
    #region OxMessagLog

    /// <summary>
    /// Message de log
    /// </summary>
    public interface IOxMessageLog : IDisposable
    {
        /// <summary>
        /// Recupérer le nom du groupe de log
        /// </summary>
        string GroupName { get; }
        /// <summary>
        /// Recuperer le titre du message
        /// </summary>
        string Title { get; }
        /// <summary>
        /// Recuperer le message associé au log
        /// </summary>
        string Message { get; }
        /// <summary>
        /// Envoi le context du stream dans le log
        /// </summary>
        bool LogContext { get; }
    }
    #endregion
}
