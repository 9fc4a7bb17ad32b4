/*
 * Carries a session identifier as a readable and writable string.
 */
namespace SolraDex.AlyCE.Common.Authentication
{
  public interface ISessionDataInfo
  {
    string SessionId { get; set; }
  }
}
