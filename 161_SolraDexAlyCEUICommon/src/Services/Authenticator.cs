using System;
using SolraDex.AlyCE.Common.Authentication;

namespace SolraDex.AlyCE.UI.Common.Services
{
    /// <summary>
    /// Checks the account that the session data names before its session is opened: the user has
    /// already signed in on the client, so an account is valid when it names a user. The session
    /// provider checks it again against the session's connection once the session exists.
    /// </summary>
    internal class Authenticator : IAuthenticator
    {
        public bool IsValidAccount(IUserAccount account)
        {
            if (account == null)
                throw new ArgumentNullException("account");

            return !string.IsNullOrEmpty(account.UserName);
        }
    }
}
