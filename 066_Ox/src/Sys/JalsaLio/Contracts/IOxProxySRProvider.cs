using System.Runtime.Remoting;
using Ox.Framework.Sys.Interfaces;
using Ox.Framework.Sys.PRISATROFactoryServices;
using Ox.Framework.Sys.PRISATROFactoryServices.Interfaces;
using Ox.Framework.Sys.PRISATROReflection;
using Ox.Framework.Sys.Management.Service;
using Ox.Framework.Sys.Management.Service.ServiceInfo;
using Ox.Framework.Sys.Management.Service.ServiceProvider;
using Ox.Framework.Sys.Utils;
using Ox.Framework.Sys.ComposantModel;
using Ox.Sys.OxSecurity;

namespace Ox.Sys.JalsaLio.Contracts
{
    /// <summary>
    /// Interface contrat de récupération du fournisseur d'accès aux services
    /// </summary>
    public interface IOxProxySRProvider : IITCInstance, IITCIdGuid<IOxProxySRProvider>
    {
        /// <summary>
        /// Fournisseur en fonction du protocole et de l'environnement
        /// </summary>
        /// <param name="protocolType"></param>
        /// <param name="environment"></param>
        /// <returns></returns>
        IITCSRProvider GetSRProvider(OxProtocolType protocolType, OxEnvironmentServer environment);
    }

    /// <summary>
    /// Interface contrat de gestion des URL pour l'accés au services
    /// </summary>
    public interface IOxProxyWSUrl
    {
       
        /// <summary>
        /// Url relative du web service
        /// </summary>
        /// <param name="protocolType"></param>
        /// <param name="wsMethodInfos"></param>
        /// <returns></returns>
        string GetRelativeUrl(OxProtocolType protocolType, IMelneLinMethodInfos wsMethodInfos);

        /// <summary>
        /// Url absolue du web service
        /// </summary>
        /// <param name="protocolType"></param>
        /// <param name="wsMethodInfos"></param>
        /// <returns></returns>
        string GetAbsoluteUrl(OxProtocolType protocolType, IMelneLinMethodInfos wsMethodInfos);
        /// <summary>
        /// Url relative du web service
        /// Il ne valide pas la dispiniblité d'une identité particulière pour une méthode ou pour un service webs
        /// </summary>
        /// <param name="protocolType"></param>
        /// <param name="wsMethodInfos"></param>
        /// <param name="environment">Environnement d'exécution</param>
        /// <returns></returns>
        string GetRelativeUrl(OxProtocolType protocolType, IMelneLinMethodInfos wsMethodInfos, OxEnvironmentServer environment);
        /// <summary>
        /// Url absolue du web service
        /// Il ne valide pas la dispiniblité d'une identité particulière pour une méthode ou pour un service webs
        /// </summary>
        /// <param name="protocolType"></param>
        /// <param name="wsMethodInfos"></param>
        /// <param name="environment">Environnement d'exécution</param>
        /// <returns></returns>
        string GetAbsoluteUrl(OxProtocolType protocolType, IMelneLinMethodInfos wsMethodInfos, OxEnvironmentServer environment);
    }
}
