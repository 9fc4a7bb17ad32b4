/*
 * Creates, finds, reconfigures and destroys sessions: a session is built from a user account with
 * or without a configuration, fetched by user name, or created empty.
 */
namespace SolraDex.AlyCE.Common.Authentication {
    /* Factory di IUserSession */
    public interface ISessionProvider {
        ISession CreateSession(IUserAccount userAccount, IUserConfiguration userConfiguration);
        ISession CreateDefaultSession(IUserAccount userAccount);
        ISession GetSessionForUser(string userName);
        ISession UpdateSessionConfiguration(ISession session, IUserConfiguration userConfiguration);
        void DestroySession(ISession session);
        void DestroyCurrentSession();
        ISession GetNewEmptySessionInstance();
    }
}
