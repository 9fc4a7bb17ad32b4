/*
 * Checks a user account with a new DefaultAuthenticator on each call. A rejected account is logged
 * as an error and raises InvalidAuthException; an accepted one logs a debug line.
 */
using System;

using SolraDex.AlyCE.Shared.Diagnostics;
using SolraDex.AlyCE.Common.Diagnostics;

namespace SolraDex.AlyCE.Common.Authentication
{
    /// <summary>
    /// AuthenticationChecker.
    /// </summary>
    public static class AuthenticationChecker
    {
        /// <summary>
        /// Logger.
        /// </summary>
        private static ILogManager Logger = CommonLogManager.FrameworkInstance;

        #region METODI

        /// <summary>
        /// Metodo di verifica di un account utente.
        /// </summary>
        /// <param name="account">Account da verificare.</param>
        public static void CheckAccount(IUserAccount account)
        {
            IAuthenticator authenticator = new DefaultAuthenticator();
            if (!authenticator.IsValidAccount(account))
            {
                string message = String.Format("account '{0}' not valid", account);
                if (Logger.IsErrorEnabled())
                    Logger.Error("AuthenticationChecker.CheckAccount: {0}", message);
                // Throwing is the only failure signal, since the method returns nothing. A normal
                // return means the account passed.
                throw new InvalidAuthException(message);
            }

            if (Logger.IsDebugEnabled())
                Logger.Debug("AuthenticationChecker.CheckAccount: account verified successfully");
        }

        #endregion METODI
	}
}
