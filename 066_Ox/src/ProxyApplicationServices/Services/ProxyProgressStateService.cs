// Written from the callers in this part (the original file is missing): the proxy of IProgressStateApplicationService.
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
    [OxRegistryApplicationService(typeof(IProgressStateApplicationService))]
    sealed class ProxyProgressStateService : BaseProxyApplicationService, IProgressStateApplicationService
    {
        public IDataResult<IProgressStateEntity> ProgressStateGet(IWSIdentity identity, IProgressStateIdEntity progressStateIdEntity)
        {
            return DataResultService<ProgressStateEntity>.CopyAndCast<ProgressStateEntity, IProgressStateEntity>(InnerURLServices.CallWebMethodService<DataResultService<ProgressStateEntity>, IProgressStateIdEntity>(this, "ProgressStateGet", identity, progressStateIdEntity));
        }

        public IDataResult<IProgressStateListEntity> ProgressStateGetList(IWSIdentity identity)
        {
            return DataResultService<ProgressStateListEntity>.CopyAndCast<ProgressStateListEntity, IProgressStateListEntity>(InnerURLServices.CallWebMethodService<DataResultService<ProgressStateListEntity>, IEntity>(this, "ProgressStateGetList", identity));
        }
    }
}
