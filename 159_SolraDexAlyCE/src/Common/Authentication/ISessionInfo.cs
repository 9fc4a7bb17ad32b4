/*
 * Groups a session's data, user account and user configuration as settable parts.
 */
namespace SolraDex.AlyCE.Common.Authentication
{
  public interface ISessionInfo
  {
    ISessionDataInfo SessionData { get; set; }
    IUserAccount UserAccountData { get; set; }
    IUserConfiguration UserConfigData { get; set; }
  }
}
