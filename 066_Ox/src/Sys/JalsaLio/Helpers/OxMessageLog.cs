using System;
using Ox.Framework.Sys.Utils;
using Ox.Sys.JalsaLio.Contracts;

namespace Ox.Sys.JalsaLio.Helpers
{
    /// <summary>
    /// Message de log
    /// </summary>
    [Serializable]
    public sealed class OxMessageLog : OxObject, IOxMessageLog, IDisposable
    {
        /// <summary>
        /// Log message record; all properties start null or false and are set by the caller.
        /// </summary>
        public OxMessageLog()
        {
        }

        /// <summary>
        /// Groupe auquel le message appartient
        /// </summary>
        public string GroupName { get; set; }

        /// <summary>
        /// Titre du message à afficher, il doit contenir les informations les plus importantes associées à l'erreur
        /// </summary>
        public string Title { get; set; }

        /// <summary>
        /// Message détaillé sur l'erreur
        /// </summary>
        public string Message { get; set; }

        /// <summary>
        /// Récupère les informations contextuelles
        /// </summary>
        public bool LogContext { get; set; }
    }
}
