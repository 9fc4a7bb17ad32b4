using Ox.Framework.Sys.PRISATROReflection;
using System.Reflection;
using Ox.Framework.Sys.Utils;

namespace Ox.Sys.JalsaLio.Contracts
{
    #region EntityMelneLinMethodInfosInterface

    /// <summary>
    /// Identifiant des méthode des Web services disponible dans le gestion des droits
    /// </summary>
    public interface IMelneLinMethodInfos: _IMelneLinMemberInfo, IOxIdMethodInfo
    {
        /// <summary>
        /// Recupere l ensemble des identifiants utilisé pour la consultation
        /// </summary>
        bool MultiOxId { get; }

        /// <summary>
        /// Recuperer les identifiants
        /// </summary>
        IOxIdMethodInfo[] OxIds { get; }
        /// <summary>
        /// Le webserice tarvail sur l'identification des méthodes
        /// </summary>
        IMelneLinInfos WebServiceInfos { get; }
        /// <summary>
        /// La méthode ayant une identification
        /// </summary>
        MethodInfo WSMethodInfo { get; }
        /// <summary>
        /// Liste des identifiant de la méthode pour la consultatoin
        /// </summary>
        string[] OxIdentifierArray { get; }
        /// <summary>
        /// Liste des identifiant de la méthode pour la consultatoin
        /// </summary>
        string  OxIdentifierString { get; }
        /// <summary>
        /// Contoenu dans  la methode en fonction d'un identifiant interne 
        /// </summary>
        /// <param name="oxId"></param>
        /// <returns></returns>
        bool Contains(int oxId);
    }
    #endregion

}
