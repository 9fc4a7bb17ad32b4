// Written from the callers in this part (the original file is missing): the proxy of IProgressStateLogApplicationService.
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
    [OxRegistryApplicationService(typeof(IProgressStateLogApplicationService))]
    sealed class ProxyProgressStateLogService : BaseProxyApplicationService, IProgressStateLogApplicationService
    {
        public IDataResult<IOrderProgressStateLogsEntity> GetOrderProgressStateLogs(IWSIdentity identity, IOrderIdEntity orderIdEntity)
        {
            return DataResultService<OrderProgressStateLogsEntity>.CopyAndCast<OrderProgressStateLogsEntity, IOrderProgressStateLogsEntity>(InnerURLServices.CallWebMethodService<DataResultService<OrderProgressStateLogsEntity>, IOrderIdEntity>(this, "GetOrderProgressStateLogs", identity, orderIdEntity));
        }
    }
}
