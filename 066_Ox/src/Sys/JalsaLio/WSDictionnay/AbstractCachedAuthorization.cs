using Ox.Sys.JalsaLio.Contracts;
using Ox.Sys.OxSecurity;
using System;
using System.Diagnostics.CodeAnalysis;

namespace Ox.Sys.JalsaLio.WSDictionnay
{
    /// <summary>
    /// Classe abstraite de cache des authorizations.
    /// </summary>
    [Serializable]
    [SuppressMessage("Microsoft.StyleCop.CSharp.ReadabilityRules", "SA1636:FileHeaderCopyrightTextMustMatch", Justification = "Reviewed. Suppression is OK here.")]
    public abstract class AbstractCachedAuthorization : OxObject, IOxCachedAuthorization
    {
        /// <summary>
        /// Ajoute un access.
        /// </summary>
        /// <param name="wsMethod">Méthode web services.</param>
        /// <param name="identity">Identité global.</param>
        /// <param name="authorized">Indique si il est authorisé.</param>
        public abstract void AddAccess(IMelneLinMethodInfos wsMethod, IWSIdentity identity, bool authorized);

        /// <summary>
        /// Récupère l'access.
        /// </summary>
        /// <param name="wsMethod">Méthode web services.</param>
        /// <param name="identity">Identité.</param>
        /// <returns>Indique si l'identité à accès au service.</returns>
        public abstract bool GetAccess(IMelneLinMethodInfos wsMethod, IWSIdentity identity);

        /// <summary>
        /// Supprime un access.
        /// </summary>
        /// <param name="wsMethod">Méthode web services.</param>
        /// <param name="identity">Identité global.</param>
        public abstract void RemoveAccess(IMelneLinMethodInfos wsMethod, IWSIdentity identity);

        /// <summary>
        /// Supprime l'ensemble des restrictions sur un access.
        /// </summary>
        /// <param name="identity">Identité global.</param>
        public abstract void ClearAccess(IWSIdentity identity);

        /// <summary>
        /// Indique si un élément existe.
        /// </summary>
        /// <param name="wsMethod">Méthode web services.</param>
        /// <param name="identity">Identité global.</param>
        public abstract bool Contains(IMelneLinMethodInfos wsMethod, IWSIdentity identity);
    }
}
