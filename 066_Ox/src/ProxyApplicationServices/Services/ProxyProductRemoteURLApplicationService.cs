/*
//
//  Description of the Ox.ProxyApplicationServices.Services.ProxyProductRemoteURLApplicationService class
//
// Project: 		DALRAREL
//
*/
using Ox.CommonApplicationServices.Contracts;
using Ox.ProxyApplicationServices.Configuration;
using Ox.Sys.OxDomain;
using Ox.Sys.JalsaLio;
using Ox.Sys.JalsaLio.Configuration;
using Ox.Sys.JalsaLio.Contracts;
using Ox.Sys.JalsaLio.Data;
using Ox.Sys.JalsaLio.Entity;
using Ox.Sys.OxSecurity;
using Ox.Sys.OxModel;

namespace Ox.ProxyApplicationServices.Services
{
    ///<Summary>
    /// ProxyProductRemoteURLApplicationService is internal class
    ///</Summary>
    /// <see cref="IProductRemoteURLApplicationService"/>
    [OxRegistryApplicationService(typeof(IProductRemoteURLApplicationService))]
    sealed class ProxyProductRemoteURLApplicationService : BaseProxyApplicationService, IProductRemoteURLApplicationService
    {
        #region IProductRemoteURLApplicationService Membres
        /// <summary>
        /// The reply is read as ValnetiaIdResult and returned as an int result, like the discount
        /// rule calls.
        /// </summary>
        public IDataResult<int> ProductRemoteURLUpdate(IWSIdentity identity, IProductRemoteURLEntity productRemoteURL)
        {
            return InnerURLServices.CallWebMethodService<ValnetiaIdResult, IProductRemoteURLEntity>(this, "ProductRemoteURLUpdate", identity, productRemoteURL);
        }
        #endregion
    }
}
