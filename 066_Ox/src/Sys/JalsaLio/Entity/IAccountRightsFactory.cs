using Ox.Sys.JalsaLio.Contracts;
using Ox.Sys.OxSecurity;
using Ox.Framework.Sys.PRISATROFactoryServices.Interfaces;
using Ox.Framework.Sys.PRISATROFactoryServices;

namespace Ox.Sys.JalsaLio.Entity
{
    /// <summary>
    /// Factory des objets AccountSetting
    /// </summary>
    public interface IAccountSettingFactory: IOxEntityFactory
    {
        /// <summary>
        /// Nouvelle instance
        /// </summary>
        /// <param name="isoCode">Code iso de langue</param>
        /// <returns></returns>
        IAccountSetting NewAccountSetting(int isoCode);

        /// <summary>
        /// Nouvelle instance
        /// </summary>
        /// <param name="identity">identité</param>
        /// <returns></returns>
        IAccountSetting NewAccountSetting(IWSIdentity identity);

        /// <summary>
        /// Nouvelle entité
        /// </summary>
        /// <param name="accountSetting">Valeurs des propriétés à copier</param>
        /// <returns>Retourne l'instance de l'objet</returns>
        IAccountSetting NewAccountSetting(IAccountSetting accountSetting);
    }

    /// <summary>
    /// Factory des objets AccessRights
    /// </summary>
    public interface IOxAccessRightsFactory: IOxEntityFactory
    {
        /// <summary>
        /// Nouvelle instance
        /// </summary>
        /// <param name="identity">identité</param>
        /// <returns></returns>
        IOxAccessRights NewAccessRights(IWSIdentity identity);

        /// <summary>
        /// Nouvelle entité
        /// </summary>
        /// <param name="accessRights">Valeurs des propriétés à copier</param>
        /// <returns>Retourne l'instance de l'objet</returns>
        IOxAccessRights NewAccessRights(IOxAccessRights accessRights);

        /// <summary>
        /// Création d'une nouvelle instance des droits d'accés avec filtre du WebService non disponible
        /// </summary>
        /// <param name="identity">Identité actuull</param>
        /// <returns></returns>
        IOxAccessRights NewAccessRights(IMelneLinSecurityEnvironment wsEnvironment, IWSIdentity identity);
    }

   

}
