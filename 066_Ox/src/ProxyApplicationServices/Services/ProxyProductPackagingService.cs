/*
//
//  Description of the Ox.ProxyApplicationServices.Services.ProxyProductPackagingService class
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

namespace Ox.ProxyApplicationServices.Services {
    ///<Summary>
    /// ProxyProductPackagingService is internal class
    ///</Summary>
    /// <see cref="IProductPackagingApplicationService"/>
    [OxRegistryApplicationService(typeof(IProductPackagingApplicationService))]
    class ProxyProductPackagingService : BaseProxyApplicationService, IProductPackagingApplicationService
    {
        /// <summary>
        /// Posts the identity and per-price packaging entity to "ProductDeletePackaging" and reads
        /// the reply as DataResultService&lt;int&gt;. The string must match the server's method
        /// name.
        /// </summary>
        public IDataResult<int> ProductDeletePackaging(IWSIdentity identity, IProductPackagingPerPriceEntity productPackagingPerPriceEntity)
        {
            return InnerURLServices.CallWebMethodService<DataResultService<int>, IProductPackagingPerPriceEntity>(this, "ProductDeletePackaging", identity, productPackagingPerPriceEntity);
        }

        /// <summary>
        /// Same call pattern as the delete above, but it sends the full packaging entity to
        /// "ProductUpdatePackaging". The int result is read straight from
        /// DataResultService&lt;int&gt;, not from ValnetiaIdResult.
        /// </summary>
        public IDataResult<int> ProductUpdatePackaging(IWSIdentity identity, IProductPackagingEntity ProductPackagingItems)
        {
            return InnerURLServices.CallWebMethodService<DataResultService<int>, IProductPackagingEntity>(this, "ProductUpdatePackaging", identity, ProductPackagingItems);
        }
    }
}
