/*
 * Query contract for progress states. One operation fetches a single state by its id entity; the
 * other returns a list and takes no filter beyond the caller's identity. Unlike most of these
 * services, it carries no WSSOAPURL or WSRESTURL attribute.
 */
using Ox.InternalConstants.Resources;
using Ox.Sys.OxSecurity;
using Ox.Sys.JalsaLio.Contracts;
using Ox.Sys.JalsaLio.Contracts.Rules;
using Ox.Sys.JalsaLio.Entity.Services;

namespace Ox.CommonApplicationServices.Contracts
{
    [MelneLinInfos(27, Name = "ProgressStateServices")]
    public interface IProgressStateApplicationService : IApplicationService
    {
        [MelneLinMethodInfos(55010, 0, Name = "ProgressStateGet")]
        IDataResult<IProgressStateEntity> ProgressStateGet(IWSIdentity identity, IProgressStateIdEntity progressStateIdEntity);

        [MelneLinMethodInfos(55020, 0, Name = "ProgressStateGetList")]
        IDataResult<IProgressStateListEntity> ProgressStateGetList(IWSIdentity identity);
    }
}
