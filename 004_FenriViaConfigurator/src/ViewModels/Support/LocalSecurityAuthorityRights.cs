/*
 * Holds Windows account-right name strings and a static wrapper that reads or grants rights for an
 * account. Each wrapper call creates its own LocalSecurityAuthorityController. SetRight grants the
 * right and then reads the account's rights back to decide what to return.
 */
using System;
using System.Collections.Generic;
using System.Linq;

namespace FenriVia.Configurator.ViewModels.Support
{
    //https://msdn.microsoft.com/en-us/library/windows/desktop/bb545671(v=vs.85).aspx
    public class LocalSecurityAuthorityRights
    {
        public const string LogonAsService = "SeServiceLogonRight";
        public const string LogonAsBatchJob = "SeBatchLogonRight";
        public const string InteractiveLogon = "SeInteractiveLogonRight";
        public const string NetworkLogon = "SeNetworkLogonRight";
        public const string GenerateSecurityAudits = "SeAuditPrivilege";
    }


    public class LSAWrapper
    {
        public static IList<string> GetRights(string accountName)
        {
            var lsaAuth = new LocalSecurityAuthorityController();
            return lsaAuth.GetRights(accountName);
        }

        public static bool SetRight(string accountName, string privilegeName)
        {
            var lsaAuth = new LocalSecurityAuthorityController();

            lsaAuth.SetRight(accountName, privilegeName);

            // The result is judged by reading the rights back, so a right the account already held
            // also yields true.
            var rights = lsaAuth.GetRights(accountName);
            return rights.Contains(privilegeName);
        }
    }
}
