/*
 * Web-service contract for product packaging. One operation updates packaging and another deletes
 * it, each returning an Int32 in IDataResult.
 */
using Ox.InternalConstants.Resources;
using Ox.Sys.OxSecurity;
using Ox.Sys.JalsaLio.Contracts;
using Ox.Sys.JalsaLio.Contracts.Rules;
using Ox.Sys.JalsaLio.Entity.Services;

namespace Ox.CommonApplicationServices.Contracts
{
    [MelneLinInfos(15, Name = "ProductPackagingServices")]
    [WSSOAPURL(typeof(_OxStaticProxySRProvider), null, "ProductPackagingServices")]
    [WSRESTURL(typeof(_OxStaticProxySRProvider), null, "ProductPackagingServices")]
    public interface IProductPackagingApplicationService : IApplicationService
    {
        [MelneLinMethodInfos(35311, 0, Name = "ProductUpdatePackaging")]
        IDataResult<int> ProductUpdatePackaging(IWSIdentity identity, IProductPackagingEntity ProductPackagingItems);
        /// <summary>
        /// Delete takes only the per-price entity. Because IProductPackagingEntity extends that
        /// type, a full packaging entity can be passed here as well.
        /// </summary>
        [MelneLinMethodInfos(35312, 3, Name = "ProductDeletePackaging")]
        IDataResult<int> ProductDeletePackaging(IWSIdentity identity, IProductPackagingPerPriceEntity productPackagingPerPriceEntity);
    }
}
