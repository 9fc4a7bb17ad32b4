/*
 * Exposes the IBinder used by the implementing service.
 */
using SolraDex.AlyCE.UI.Common.Binders;

namespace SolraDex.AlyCE.UI.Common.Services
{
    public interface IWithBinderService
    {
        IBinder Binder { get; }
    }
}
