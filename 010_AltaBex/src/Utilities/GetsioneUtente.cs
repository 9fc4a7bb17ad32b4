using System;
using System.DirectoryServices.AccountManagement;

namespace AltaBex.Utilities
{
    /// <summary>
    /// Looks up the RDP user that the settings name: among the local accounts of this machine, or in
    /// a domain with the credentials given for it (PrincipalUser, PrincipalPwd).
    /// </summary>
    internal static class GetsioneUtente
    {
        /// <summary>"DOMAIN\user" of the domain credentials; null for the current user's.</summary>
        public static string PrincipalUser;
        public static string PrincipalPwd;

        /// <summary>True when the current user is a local account of this machine.</summary>
        public static bool UserIsLocal()
        {
            return string.Equals(Environment.UserDomainName, Environment.MachineName, StringComparison.OrdinalIgnoreCase);
        }

        public static bool FindUser(string user)
        {
            using (var context = new PrincipalContext(ContextType.Machine))
            using (var found = UserPrincipal.FindByIdentity(context, user))
                return found != null;
        }

        public static bool FindAdUser(string user, string domain)
        {
            using (var context = new PrincipalContext(ContextType.Domain, domain, PrincipalUser, PrincipalPwd))
            using (var found = UserPrincipal.FindByIdentity(context, user))
                return found != null;
        }
    }

    /// <summary>The credentials of a domain that LogIn asks for.</summary>
    internal class CredentialDomain
    {
        public string Utente { get; set; }
        public string Password { get; set; }
    }
}
