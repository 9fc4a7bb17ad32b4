/*
 * Session lifecycle: create a session from an account and a configuration, check SessionCreated,
 * refresh it on a valid thread with a COM wrapper, and destroy it.
 */
using SolraDex.AlyCE.Common.Authentication;
using SolraDex.AlyCE.Interop;

namespace SolraDex.AlyCE.UI.Common.Services
{
    public interface ISessionService
    {
        void CreateCurrentSession(UserAccount account, UserConfiguration config);

        bool SessionCreated { get; }

        void RefreshSessionOnValidThread(IVB6ComWrapper globalComWrapper);

        void DestroyCurrentSession();
    }
}
