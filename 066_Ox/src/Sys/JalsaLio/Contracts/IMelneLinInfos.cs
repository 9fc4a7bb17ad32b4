using System;
using Ox.Framework.Sys.PRISATROReflection;
using System.Reflection;
using Ox.Framework.Sys.Utils;
using Ox.Framework.Sys.Management.Service;

namespace Ox.Sys.JalsaLio.Contracts
{
    #region EntityMelneLinInfosInterface

    /// <summary>
    /// Identifie un WebServices
    /// </summary>
    public interface IMelneLinInfos: _IMelneLinMemberInfo
    {
        /// <summary>
        /// Assembly du contrat
        /// </summary>
        IMelneLinAssemblyInfo WSAssemblyContract { get;}

        /// <summary>
        /// Le type de contrat typé
        /// </summary>
        Type TypeOfContract
        {
            // Contract interface type, the key used by FindByType and Contains(Type) on the
            // dictionary.
            get;
        }

        /// <summary>
        /// Identifiant des services digital
        /// </summary>
        int OxGroupeId
        { 
            // Group identifier shared by services of the same family; it is what FindAll(int)
            // filters on.
            get;
        }

        /// <summary>
        /// Les méthodes webs 
        /// </summary>
        IOxIdMethodInfo [] IdMethods
        { 
            // Methods addressed by internal identifier, as opposed to WSMethod which holds the web
            // method descriptions.
            get;
        }
        /// <summary>
        /// Les methodes webs par ox id
        /// </summary>
        IMelneLinMethodInfos [] WSMethod
        {
            // Web methods of the service; each may carry one or several identifiers (see
            // MultiOxId).
            get;
        }
        /// <summary>
        /// Méthode virtuelle de redirection 
        /// </summary>
        IMelneLinVirtualMethodInfos [] VirtualWSMethod
        { 
            // Redirecting methods with no direct implementation of their own.
            get;
        }

        /// <summary>
        /// Recuperer la méthode à partir d'une référence de name 
        /// </summary>
        /// <param name="name"></param>
        /// <returns></returns>
        IOxIdMethodInfo FindWSMethodByRef(string name);

        /// <summary>
        /// Retourner la methode virtuelle à partir d'une référence de nom exacte
        /// </summary>
        /// <param name="name"></param>
        /// <returns></returns>
        IOxIdMethodInfo FindWSMethodByName(string name);

        /// <summary>
        /// Recuperer toutes les méthodes actives du webs service
        /// </summary>
        /// <returns></returns>
        IOxIdMethodInfo[] FindAllWSMethod(int oxId);
        /// <summary>
        /// vrai si la clé est identifié par ref
        /// </summary>
        /// <param name="methodRefName"></param>
        /// <returns></returns>
        bool ContainsWSMethodByRef(string methodRefName);
    }
    #endregion
}
