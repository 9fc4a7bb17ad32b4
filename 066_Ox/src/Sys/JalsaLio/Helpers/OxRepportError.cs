using System;
using Ox.Sys.JalsaLio.Entity.OxCollections.OxGeneric;
using Ox.Sys.JalsaLio;
using Ox.Framework.Sys.ComposantModel;
using Ox.Framework.Sys.OxIO;
using Ox.Framework.Sys.Prisatro.Log;
using Ox.Framework.Sys.LogManager;
using Ox.Framework.Sys.LogManager.Events;
using Ox.Sys.JalsaLio.Entity.Services;
using Ox.Framework.Sys.Utils;

namespace Ox.Sys.JalsaLio.Helpers
{
    /// <summary>
    /// Factory des repport sur les erreurls
    /// </summary>
    public interface IOxBuilderRepportErrorFactory :IDisposable
    {
        /// <summary>
        /// Récupérer une nouvelle instance du BuilderRepport
        /// </summary>
        /// <param name="error"></param>
        /// <returns></returns>
        IOxBuilderRepportError GetRepport(Exception error);
    }
    #region ReportBuilder
    /// <summary>
    /// Repport post envoie
    /// </summary>
    public interface IOxRepportError : IDisposable
    {
        /// <summary>
        /// Recuperer l'objet erreur
        /// </summary>
        Exception Error { get; }
        /// <summary>
        /// Recuperer le repport sur l'erreur en format text
        /// </summary>
        string Report
        {
            // Text report built for the exception in Error, ready to be saved or sent.
            get;
        }
        
        
    }
    #endregion
}
