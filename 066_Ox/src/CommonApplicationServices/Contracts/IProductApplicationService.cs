// Written from its callers (the original file is missing): the product contract, with the two
// operations that 046_FWBOMELNELIN calls. Their web methods, numbers and URL are those of
// InnerURLServices.InitProductServices and WSOConstants.ProductServices.
using Ox.InternalConstants.Resources;
using Ox.Sys.OxSecurity;
using Ox.Sys.JalsaLio.Contracts;
using Ox.Sys.JalsaLio.Contracts.Rules;
using Ox.Sys.JalsaLio.Entity.Services;

namespace Ox.CommonApplicationServices.Contracts
{
    [MelneLinInfos(OxServiceClassesIds.ProductServices, Name = "ProductServices")]
    [WSSOAPURL(typeof(_OxStaticProxySRProvider), null, "ProductServices")]
    [WSRESTURL(typeof(_OxStaticProxySRProvider), null, "ProductServices")]
    public interface IProductApplicationService : IApplicationService
    {
        [MelneLinMethodInfos(30041, OxOpType.Add, Name = "ProductImport")]
        IDataResult<int> ProductImport(IWSIdentity identity, IProductEntity product);

        [MelneLinMethodInfos(30201, OxOpType.Edit, Name = "ProductUpdateQuantityInStock")]
        IDataResult<int> ProductUpdateQuantityInStock(IWSIdentity identity, IProductEntity product);
    }
}
