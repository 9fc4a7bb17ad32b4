// Written from the callers in this part (the original file is missing): the proxy of IShippingTypeApplicationService.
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
    [OxRegistryApplicationService(typeof(IShippingTypeApplicationService))]
    sealed class ProxyShippingTypeService : BaseProxyApplicationService, IShippingTypeApplicationService
    {
        public IDataResult<IShippingTypeEntity> ShippingTypeGet(IWSIdentity identity, IShippingTypeEntity shippingTypeEntity)
        {
            return DataResultService<ShippingTypeEntity>.CopyAndCast<ShippingTypeEntity, IShippingTypeEntity>(InnerURLServices.CallWebMethodService<DataResultService<ShippingTypeEntity>, IShippingTypeEntity>(this, "ShippingTypeGet", identity, shippingTypeEntity));
        }

        public IDataResult<IShippingTypeListEntity> ShippingTypeGetList(IWSIdentity identity)
        {
            return DataResultService<ShippingTypeListEntity>.CopyAndCast<ShippingTypeListEntity, IShippingTypeListEntity>(InnerURLServices.CallWebMethodService<DataResultService<ShippingTypeListEntity>, IEntity>(this, "ShippingTypeGetList", identity));
        }
    }
}
