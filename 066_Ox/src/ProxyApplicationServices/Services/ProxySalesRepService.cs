// Written from the callers in this part (the original file is missing): the proxy of ISalesRepApplicationService.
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
    [OxRegistryApplicationService(typeof(ISalesRepApplicationService))]
    sealed class ProxySalesRepService : BaseProxyApplicationService, ISalesRepApplicationService
    {
        public IDataResult<int> SalesRepDelete(IWSIdentity identity, ISalesRepIdEntity salesRep)
        {
            return InnerURLServices.CallWebMethodService<DataResultService<int>, ISalesRepIdEntity>(this, "SalesRepDelete", identity, salesRep);
        }

        public IDataResult<ISalesRepEntity> SalesRepGet(IWSIdentity identity, ISalesRepIdEntity salesRep)
        {
            return DataResultService<SalesRepEntity>.CopyAndCast<SalesRepEntity, ISalesRepEntity>(InnerURLServices.CallWebMethodService<DataResultService<SalesRepEntity>, ISalesRepIdEntity>(this, "SalesRepGet", identity, salesRep));
        }

        public IDataResult<ISalesRepListEntity> SalesRepGetList(IWSIdentity identity)
        {
            return DataResultService<SalesRepListEntity>.CopyAndCast<SalesRepListEntity, ISalesRepListEntity>(InnerURLServices.CallWebMethodService<DataResultService<SalesRepListEntity>, IEntity>(this, "SalesRepGetList", identity));
        }

        public IDataResult<int> SalesRepImport(IWSIdentity identity, ISalesRepEntity salesRep)
        {
            return InnerURLServices.CallWebMethodService<DataResultService<int>, ISalesRepEntity>(this, "SalesRepImport", identity, salesRep);
        }

        public IDataResult<int> SalesRepAdd(IWSIdentity identity, ISalesRepEntity salesRep)
        {
            return InnerURLServices.CallWebMethodService<DataResultService<int>, ISalesRepEntity>(this, "SalesRepAdd", identity, salesRep);
        }

        public IDataResult<int> SalesRepUpdate(IWSIdentity identity, ISalesRepEntity salesRep)
        {
            return InnerURLServices.CallWebMethodService<DataResultService<int>, ISalesRepEntity>(this, "SalesRepUpdate", identity, salesRep);
        }
    }
}
