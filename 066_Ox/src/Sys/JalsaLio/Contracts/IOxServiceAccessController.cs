using Ox.Framework.Sys.Interfaces;
using Ox.Sys.OxSecurity;
using Ox.Framework.Sys.Management.Service;
using Ox.Framework.Sys.Utils;

namespace Ox.Sys.JalsaLio.Contracts
{
    /// <summary>
    /// Gestionnaire des droit pour identifié un web services
    /// </summary>
    public interface IOxServiceAccessController: IITCSyncClasse
    {

        /// <summary>
        /// True when authorization results are served from CachedAuthorization rather than
        /// recomputed for each call.
        /// </summary>
        bool AccessCacheActive { get; }

        /// <summary>
        /// Cache of earlier authorization decisions; only meaningful while AccessCacheActive is
        /// true.
        /// </summary>
        IOxCachedAuthorization CachedAuthorization
        {
            get;
        }

        /// <summary>
        /// Dictionary of known web services against which method lookups and access checks are
        /// resolved.
        /// </summary>
        IMelneLinDictonary WSDitionary
        {
            get;
        }

        /// <summary>
        /// Ajouter une méthode disponible.
        /// </summary>
        void AddWSMethodInfos(IWSIdentity identity, IMelneLinMethodInfos wsMethod, object key);

        /// <summary>
        /// Suppprimer une méthode disponible
        /// </summary>
        void RemoveWSMethodInfos(IWSIdentity identity, object key);

        /// <summary>
        /// Méthode renvoyant si la méthode demandée est disponible
        /// </summary>
        bool ContainsWSMethodInfos(IWSIdentity identity, object key);

        /// <summary>
        /// recuperer une méthode disponible
        /// </summary>
        IMelneLinMethodInfos GetWSMethodInfos(IWSIdentity identity, object key);

        /// <summary>
        /// Unlike GetWSMethodInfos, this resolves the method from the call context instead of an
        /// already computed key.
        /// </summary>
        IMelneLinMethodInfos FindWSMethodInfos(IWSIdentity identity, object callContext);


        /// <summary>
        /// Renvoi la clé correspondant à un services web
        /// </summary>
        object GetKey(IWSIdentity identity, object callContext);
        /// <summary>
        /// Permet de vérifier si l'identité est autorisé à utiliser le web services demander
        /// </summary>
        bool Authorized(IMelneLinMethodInfos wsMethod, IWSIdentity identity);

        /// <summary>
        /// Permet de vérifier si l'identité est autorisé à utiliser le webservices demandé en fonction de la cléf d'access
        /// </summary>
        bool Authorized(IWSIdentity identity, object  callContext);

        /// <summary>
        /// Permet de vérifier si l'identité est autorisé à utiliser le webservices demandé en fonction de la cléf d'access
        /// </summary>
        bool Authorized(IMelneLinInfos wsInfo, IWSIdentity identity);
    }
}
