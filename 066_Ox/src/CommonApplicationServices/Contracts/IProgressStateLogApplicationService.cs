/*
 * Web-service contract with one operation. Given the caller's identity and an IOrderIdEntity, it
 * returns that order's progress state logs as an IOrderProgressStateLogsEntity inside IDataResult.
 */
using Ox.InternalConstants.Resources;
using Ox.Sys.OxSecurity;
using Ox.Sys.JalsaLio.Contracts;
using Ox.Sys.JalsaLio.Contracts.Rules;
using Ox.Sys.JalsaLio.Entity.Services;

namespace Ox.CommonApplicationServices.Contracts
{
    [MelneLinInfos(27, Name = "ProgressStateLogServices")]
    [WSSOAPURL(typeof(_OxStaticProxySRProvider), null, "ProgressStateLogServices")]
    [WSRESTURL(typeof(_OxStaticProxySRProvider), null, "ProgressStateLogServices")]
    public interface IProgressStateLogApplicationService : IApplicationService
    {
        [MelneLinMethodInfos(62310, 0, Name = "GetOrderProgressStateLogs")]
        IDataResult<IOrderProgressStateLogsEntity> GetOrderProgressStateLogs(IWSIdentity identity, IOrderIdEntity orderIdEntity);
    }
}
