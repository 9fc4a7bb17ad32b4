using Ox.Sys.JalsaLio.Contracts;
using Ox.Sys.OxSecurity;
using Ox.Framework.Sys.PRISATROFactoryServices.Interfaces;
using Ox.Framework.Sys.PRISATROFactoryServices;

namespace Ox.Sys.JalsaLio.Entity
{
    /// <summary>
    /// Contrat générer pour la définition d'un webservices
    /// </summary>
    public interface IMelneLinDefinitionFactory : IOxEntityFactory
    {

        /// <summary>
        /// Créer un nouveau WSDefinition
        /// </summary>
        /// <param name="wsInfos"></param>
        /// <returns></returns>
        IMelneLinDefinition NewWSDefinition(IMelneLinInfos wsInfos);

        /// <summary>
        /// créer une nouvelle définition de type IMelneLinDefinition par rapport à une liste des méthod par ID disponibles
        ///Le résultat est  la traduction par rapport au filtre appliqué
        /// Voir la class IOxAccessRights pour savoir sur la méthodologie de filtrage
        /// </summary>
        /// <param name="wsInfos"></param>
        /// <param name="wsIdMethos"></param>
        /// <returns></returns>
        IMelneLinDefinition NewWSDefinition(IMelneLinInfos wsInfos, IOxIdMethodInfo[] wsIdMethos);

        /// <summary>
        /// Défnition à partir des méthode autorisées
        /// </summary>
        /// <param name="header"></param>
        /// <param name="wsMethos"></param>
        /// <returns></returns>
        IMelneLinDefinition NewWSDefinition(_IMelneLinDefintion header, IMelneLinMethodDefinition[] wsMethos);
    }

}
