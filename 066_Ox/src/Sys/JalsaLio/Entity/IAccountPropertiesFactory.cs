using Ox.Sys.JalsaLio.Contracts;
using Ox.Sys.OxSecurity;
using Ox.Framework.Sys.PRISATROFactoryServices.Interfaces;
using Ox.Framework.Sys.PRISATROFactoryServices;

namespace Ox.Sys.JalsaLio.Entity
{
    /// <summary>
    /// Factory sur l'ensemble des informations lier a l'accessibilité au web sites
    /// </summary>
    public interface IAccountPropertiesFactory : IOxEntityFactory
    {
        /// <summary>
        /// Nouvelle instance des informations identité disponible actuellement
        /// </summary>
        /// <param name="identity">identité</param>
        /// <returns>Retourne l'instance de l'objet</returns>
        IAccountIdentityProperties NewAccountProperties(IWSIdentity identity);

        /// <summary>
        /// Nouvelle instance des informations identité disponible actuellement
        /// </summary>
        /// <param name="identity">identité</param>
        /// <returns>Retourne l'instance de l'objet</returns>
        IAccountIdentityProperties NewAccountProperties(IMelneLinSecurityEnvironment wsEnvironment, IWSIdentity identity);

    }
}
