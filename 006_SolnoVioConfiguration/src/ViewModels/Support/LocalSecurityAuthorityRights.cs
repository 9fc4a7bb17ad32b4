/*
 * Holds the string names by which Local Security Authority calls identify four Windows logon
 * rights and one privilege.
 */
namespace SolnoVio.Configuration.ViewModels.Support
{
  public class LocalSecurityAuthorityRights
  {
    public const string LogonAsService = "SeServiceLogonRight";
    public const string LogonAsBatchJob = "SeBatchLogonRight";
    public const string InteractiveLogon = "SeInteractiveLogonRight";
    public const string NetworkLogon = "SeNetworkLogonRight";
    public const string GenerateSecurityAudits = "SeAuditPrivilege";
  }
}
