using System.Reflection;

#pragma warning disable 1591 // Désactiver : missing XML comment

namespace Ox.Framework.Sys.OxRessourceManager
{

    /// <summary>
    /// Builds resource key names from types, members and assemblies.
    /// </summary>
    public interface IGetNameElementRessource 
    {
        /// <summary>
        /// Consulte si la classe sans préfix XXXResource peut récupérer un élément ressource didentifié par le namespace de l'assembly possesseur de la classe type Enum
        /// </summary>
        /// <param name="ownerRessource"></param>
        bool IsCanGetNameElementByType(System.Type ownerRessource);

        /// <summary>
        /// The key is built from a member, for example one field of an enum.
        /// </summary>
        string GetNameElementByType(MemberInfo memberInfo);

        /// <summary>
        /// Retourne un CElement identifié par le namespace de l'assembly possesseur de l'item enum et AssemblyRessourceInfosType type 
        /// <para>AssemblyRessourceInfosType type : Product, Description, Resume, Title, Company, Copyright, Trademark, Url, Configuration </para>
        /// </summary>
        /// <param name="ownerRessource"></param>
        /// <param name="infosType"></param>
        string GetNameElementByAssembly(System.Reflection.Assembly ownerRessource, AssemblyRessourceInfosType infosType);

    }
}
