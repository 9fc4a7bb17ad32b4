// Written from the callers in this part (the original file is missing): the contract of the
// product bundle service, as its proxy implements it (code 35111 in WSOConstants).
using Ox.InternalConstants.Resources;
using Ox.Sys.OxSecurity;
using Ox.Sys.JalsaLio.Contracts;
using Ox.Sys.JalsaLio.Contracts.Rules;
using Ox.Sys.JalsaLio.Entity.Services;

namespace Ox.CommonApplicationServices.Contracts
{
    /// <summary>The items of a product bundle.</summary>
    [MelneLinInfos(15, Name = "ProductBundleServices")]
    [WSSOAPURL(typeof(_OxStaticProxySRProvider), null, "ProductBundleServices")]
    [WSRESTURL(typeof(_OxStaticProxySRProvider), null, "ProductBundleServices")]
    public interface IProductBundleApplicationService : IApplicationService
    {
        [MelneLinMethodInfos(35111, OxOpType.Edit, Name = "ProductUpdateBundledItems")]
        IDataResult<int> ProductUpdateBundledItems(IWSIdentity identity, IBundleEntity bundleItems);
    }
}
