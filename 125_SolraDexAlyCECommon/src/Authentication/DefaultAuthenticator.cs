using System;
namespace SolraDex.AlyCE.Common.Authentication
{
    /// <summary>
    /// Default <see cref="IAuthenticator"/>
    /// </summary>
    public class DefaultAuthenticator : IAuthenticator
    {
        #region IAuthenticator Members
        /// <summary>
        /// Determines whether a specified <see cref="IUserAccount"/> is a valid account
        /// </summary>
        /// <param name="account">The <see cref="IUserAccount"/> to check</param>
        /// <returns><b>true</b> if <paramref name="account"/> is a valid account, otherwise <b>false</b>.</returns>
        public bool IsValidAccount(IUserAccount account)
        {
            if (account == null)
                throw new ArgumentNullException(nameof(account));
            ServerSession currentSession = ServerSession.Current;
            if (currentSession == null)
                throw new InvalidOperationException("CurrentSession null");
            if (currentSession.ConnectionProvider == null)
                throw new InvalidOperationException("ConnectionProvider null");
            return true;
        }
        #endregion
    }
}
