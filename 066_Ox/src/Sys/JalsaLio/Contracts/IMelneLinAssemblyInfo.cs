using System;
using System.Reflection;
using Ox.Framework.Sys.PRISATROReflection;
using Ox.Framework.Sys.Utils;
using Ox.Framework.Sys.LogManager;

namespace Ox.Sys.JalsaLio.Contracts
{
	#region EntityMelneLinAssemblyInfo

	/// <summary>
	/// Interface des informations sur le contrat du WebServices
	/// </summary>
	public interface IMelneLinAssemblyInfo : _IMelneLinInfo, IDisposable
	{
		/// <summary>
		/// Liste des WebServices sous forme de tableau
		/// </summary>
		IMelneLinInfos[] WebServices
		{
			get;
		}


		/// <summary>
		/// Assembly du Contrat
		/// </summary>
		Assembly AssemblyContrat
		{
			get;
		}

		/// <summary>
		/// Trouvé un WebServices
		/// </summary>
		/// <param name="name"></param>
		/// <returns></returns>
		IMelneLinInfos Find(string name);

        /// <summary>
        /// Trouvé un WebServices
        /// </summary>
        /// <param name="typeOfContractService"></param>
        /// <returns></returns>
        IMelneLinInfos Find(Type typeOfContractService);

        /// <summary>
        /// Recuperer toutes les méthodes actives du webs service
        /// </summary>
        /// <param name="oxGroupId"></param>
        /// <returns></returns>
        IMelneLinInfos[] FindAll(
            int oxGroupId
            );

	}
	#endregion
}
