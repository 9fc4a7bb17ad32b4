using Ox.Sys.OxSecurity;
using Ox.Framework.Sys.PRISATROFactoryServices;
using Ox.Framework.Sys.PRISATROFactoryServices.Interfaces;
using Ox.Sys.JalsaLio.Contracts;

namespace Ox.Sys.JalsaLio.Entity
{
    /// <summary>
    /// Factory sur l'ensemble des informations lier a l'accessibilité au web sites
    /// </summary>
    public interface IAccountModulesFactoryServices : IOxService
    {
        /// <summary>
        /// Modules disponibles pour l'identité
        /// </summary>
        /// <param name="identity">identité</param>
        /// <returns>Retourne la liste des modules</returns>
        IOxModuleInfo[] GetModules(IWSIdentity identity);
    }
}
