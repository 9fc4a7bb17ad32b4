// Written from the callers (the original file is missing): the proxy of IProductApplicationService.
// Each operation posts its entity to the web method of the same name (InnerURLServices) and reads
// the answer into the entity classes of the contract.
using System;
using Ox.CommonApplicationServices;
using Ox.CommonApplicationServices.Contracts;
using Ox.ProxyApplicationServices.Configuration;
using Ox.Sys.JalsaLio;
using Ox.Sys.JalsaLio.Contracts;
using Ox.Sys.JalsaLio.Entity;
using Ox.Sys.OxSecurity;

namespace Ox.ProxyApplicationServices.Services
{
    [OxRegistryApplicationService(typeof(IProductApplicationService))]
    sealed class ProxyProductService : BaseProxyApplicationService, IProductApplicationService
    {
        public IDataResult<int> ProductImport(IWSIdentity identity, IProductEntity product)
        {
            return InnerURLServices.CallWebMethodService<DataResultService<int>, IProductEntity>(this, "ProductImport", identity, product);
        }

        public IDataResult<int> ProductUpdateQuantityInStock(IWSIdentity identity, IProductEntity product)
        {
            return InnerURLServices.CallWebMethodService<DataResultService<int>, IProductEntity>(this, "ProductUpdateQuantityInStock", identity, product);
        }
    }
}
