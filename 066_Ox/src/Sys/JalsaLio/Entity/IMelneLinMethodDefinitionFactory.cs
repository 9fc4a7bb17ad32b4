using Ox.Sys.JalsaLio.Contracts;
using Ox.Sys.OxSecurity;
using Ox.Framework.Sys.PRISATROFactoryServices.Interfaces;
using Ox.Framework.Sys.PRISATROFactoryServices;
namespace Ox.Sys.JalsaLio.Entity
{
    /// <summary>
    /// Factory sur les definitions des méthodes disponibles
    /// </summary>
    public interface IMelneLinMethodDefinitionFactory: IOxEntityFactory
    {
        /// <summary>
        /// Nouvelle instance
        /// </summary>
        /// <param name="idMethodInfo"></param>
        /// <returns></returns>
        IMelneLinMethodDefinition NewWSMethodDefinition(IOxIdMethodInfo idMethodInfo);
    }

}
