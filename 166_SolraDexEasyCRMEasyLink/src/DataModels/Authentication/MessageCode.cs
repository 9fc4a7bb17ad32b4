/*
 * Result codes numbered 0 to 12 with no gaps; Ok is zero, so a default or unassigned MessageCode
 * reads as Ok, not as a failure.
 */
namespace SolraDex.EasyCRM.EasyLink.DataModels.Authentication
{
    public enum MessageCode
    {
        Ok = 0,
        CredentialError = 1,
        NotActiveAccount = 2,
        NotActiveCompany = 3,
        TrialExpire = 4,
        NotForBetaVersion = 5,
        PasswordExpired = 6,
        ApplicationUserNotAllowed = 7,
        FailRetryExceeded = 8,
        TSIDMacthButNotYetAttached = 9,
        TSIDActive = 10,
        TSIDGenericError = 11,
        AntiBruteForceAttack = 12
    }
}
