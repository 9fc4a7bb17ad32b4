using System;
using Ox.Framework.Sys.Utils;

namespace Ox.Sys.JalsaLio.Contracts
{
    /// <summary>
    /// Liste des WebServices disponible
    /// </summary>
    public interface IMelneLinDictonary
    {

        /// <summary>
        /// vrai faux en lecture seul
        /// </summary>
        bool ReadOnly { get; }


        /// <summary>
        /// Liste des assembly contenant des contrats de Webservices
        /// </summary>
        IMelneLinAssemblyInfo[] WSAssemblyInfo
        {
            // One entry per assembly holding web service contracts; WSInfos lists the services
            // drawn from them.
            get;
        }

        /// <summary>
        /// Liste des WS contenu dans le dic
        /// </summary>
        IMelneLinInfos[] WSInfos
        {
            // Flat list of every web service in the dictionary, whatever assembly declares it.
            get;
        }

        /// <summary>
        /// Trouver par nom
        /// </summary>
        /// <param name="name"></param>
        /// <returns></returns>
        IMelneLinInfos FindByName(string name);

        /// <summary>
        /// Trouver par type
        /// </summary>
        /// <param name="typeOfService"></param>
        /// <returns></returns>
        IMelneLinInfos FindByType(System.Type typeOfService);

        /// <summary>
        /// Retourne tout les ServicesWeb portant le même identifiant
        /// </summary>
        /// <param name="oxGroupId">Identifiant du groupe </param>
        /// <returns>Retourne la liste des webservices</returns>
        IMelneLinInfos[] FindAll(int oxGroupId);

        /// <summary>
        /// Existe t'il
        /// </summary>
        /// <param name="name"></param>
        /// <returns></returns>
        bool Contains(string name);

        /// <summary>
        /// Existe t'il
        /// </summary>
        /// <param name="typeOfService"></param>
        /// <returns></returns>
        bool Contains(System.Type typeOfService);

        /// <summary>
        /// liste des groupe des identification des services
        /// </summary>
        int[] RegisteredOxGroupID
        {
            // Distinct group identifiers in use; each value can be passed to FindAll to get that
            // group's services.
            get;
        }
    }
}
