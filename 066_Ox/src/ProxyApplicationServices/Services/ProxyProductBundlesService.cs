/*
//
//  Description of the Ox.ProxyApplicationServices.Services.ProxyProductBundlesService class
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
    /// ProxyProductBundlesService is internal class
    ///</Summary>
    /// <see cref="IProductBundleApplicationService"/>
    [OxRegistryApplicationService(typeof(IProductBundleApplicationService))]
    partial class ProxyProductBundlesService : BaseProxyApplicationService, IProductBundleApplicationService
    {
        /// <summary>
        /// Posts the identity and bundle entity to the server method "ProductUpdateBundledItems".
        /// The reply is read directly as DataResultService&lt;int&gt;, not as ValnetiaIdResult like
        /// the discount rule calls. The method name must match the server's spelling.
        /// </summary>
        public IDataResult<int> ProductUpdateBundledItems(IWSIdentity identity, IBundleEntity bundleItems)
        {
            return InnerURLServices.CallWebMethodService<DataResultService<int>, IBundleEntity>(this, "ProductUpdateBundledItems", identity, bundleItems);
        }
    }
}
