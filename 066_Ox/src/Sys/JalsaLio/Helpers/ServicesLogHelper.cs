using Ox.Sys.OxSecurity;
using Ox.Sys.JalsaLio.Entity;
using System;
using System.Diagnostics.CodeAnalysis;

namespace Ox.Sys.JalsaLio.Helpers
{
    /// <summary>
    /// Helper de gestion des logs du service.
    /// </summary>
    [SuppressMessage("Microsoft.StyleCop.CSharp.ReadabilityRules", "SA1636:FileHeaderCopyrightTextMustMatch", Justification = "Reviewed. Suppression is OK here.")]
    public static class ServicesLogHelper
    {
        /// <summary>
        /// Created lazily; Interlocked.CompareExchange makes all threads end up locking the same
        /// object even if several create one at once.
        /// </summary>
        private static object internalStaticObjectShync;

        private static IOxManagerLog _ManagerLog;

        static ServicesLogHelper()
        {
        }

        /// <summary>
        /// Permet d'utiliser un objet pour la syncho multi thread.
        /// </summary>
        private static object InternalStaticObjectShync
        {
            get
            {
                if (internalStaticObjectShync == null)
                {
                    System.Threading.Interlocked.CompareExchange(ref internalStaticObjectShync, new object(), null);
                }

                return internalStaticObjectShync;
            }
        }

        /// <summary>
        /// Récupère ou défini le manager log.
        /// </summary>
        public static IOxManagerLog ManagerLog
        {
            get
            {
                // Read without the lock; only writes are serialized.
                return _ManagerLog;
            }

            set
            {
                lock (InternalStaticObjectShync)
                {
                    _ManagerLog = value;
                }
            }
        }

        /// <summary>
        /// Ecrire un log d'erreur.
        /// </summary>
        public static void SetErrorLog(Exception error, bool saveRequestFlux)
        {
            // All forwarding methods require ManagerLog to have been set first; with it null they
            // throw NullReferenceException.
            _ManagerLog.SetErrorLog(error, saveRequestFlux);
        }

        /// <summary>
        /// Ecrire un log d'erreur.
        /// </summary>
        public static void SetErrorLog(Exception error)
        {
            _ManagerLog.SetErrorLog(error);
        }

        /// <summary>
        /// Ecriture de log d'appel à un service web.
        /// </summary>
        public static void SetWebServicesLog(IWSIdentity identity, int methodIdentifier)
        {
            _ManagerLog.SetWebServicesLog(identity, methodIdentifier);
        }

        /// <summary>
        /// Ajouter un log.
        /// </summary>
        /// <param name="identity">Identité globale</param>
        /// <param name="identifierMethod">le méthode code du méthode du web services</param>
        /// <param name="appID">Identifiant de l'application.</param>
        public static void AddLog(IWSIdentity identity, int identifierMethod, string appID)
        {
            _ManagerLog.AddLog(identity, identifierMethod, appID);
        }

        /// <summary>
        /// Compter de nombre d'appel de service web depuis la journée.
        /// </summary>
        public static int CountCallWebServicesToDay(IWSIdentity identity, int? appId)
        {
            return _ManagerLog.CountCallWebServicesToDay(identity, appId);
        }

        /// <summary>
        /// Ajoute un log de service web.
        /// </summary>
        public static void SetWebServicesLog()
        {
            _ManagerLog.SetWebServicesLog();
        }
    }
}
