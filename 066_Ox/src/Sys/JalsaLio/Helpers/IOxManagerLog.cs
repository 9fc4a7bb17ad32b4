using System;
using Ox.Framework.Sys.Prisatro.Log;
using Ox.Sys.JalsaLio.Entity.Services;
using Ox.Framework.Sys.ComposantModel;
using Ox.Sys.JalsaLio.Entity.OxCollections.OxGeneric;
using Ox.Framework.Sys.LogManager;
using Ox.Framework.Sys.OxIO;
using Ox.Framework.Sys.LogManager.Events;
using Ox.Framework.Sys.Utils;
using Ox.Sys.OxSecurity;
using Ox.Sys.JalsaLio.Contracts;

namespace Ox.Sys.JalsaLio.Helpers
{
    #region OxManagerLog
    /// <summary>
    /// Gestionnaire d'erreur
    /// </summary>
    public interface IOxManagerLog : IDisposable
    {
        /// <summary>
        /// Sauvegarde du log d'erreur
        /// Param false : Si saveRequestFlux l'étatisation est mise à jour avec le flux et la définition envoyé au serveur
        /// </summary>
        /// <param name="error"></param>
        /// <param name="saveRequestFlux"></param>
        void SetErrorLog(Exception error, bool saveRequestFlux);
        
        /// <summary>
        /// Sauvegarde du log d'erreur
        /// </summary>
        /// <param name="error"></param>
        void SetErrorLog(Exception error);

        /// <summary>
        /// Gestion des log des webservices en mode statistique
        /// </summary>
        void SetWebServicesLog(IWSIdentity identity, int methodIdentifier);

        /// <summary>
        /// Appel direct utilisé pour les web résume les pages vues par les web sites
        /// </summary>
        void SetWebServicesLog();

        /// <summary>
        /// Ajouter un log
        /// </summary>
        /// <param name="identity"></param>
        /// <param name="identifierMethod"></param>
        /// <param name="appID"></param>
        void AddLog(IWSIdentity identity, int identifierMethod, string appID);

        /// <summary>
        /// Compter le nombre d'appelle d'un site pour la mête application pour la journée en cours
        /// </summary>
        /// <param name="identity"></param>
        /// <param name="appId"></param>
        /// <returns></returns>
        int CountCallWebServicesToDay(IWSIdentity identity, int? appId);
        /// <summary>
        /// Ajouter un log avec possibilté d'écrire un message de log
        /// </summary>
        /// <param name="identity"></param>
        /// <param name="messageLog"></param>
        IResult AddLogMessage(IWSIdentity identity, IOxMessageLog messageLog);
      
    }
    #endregion
}
