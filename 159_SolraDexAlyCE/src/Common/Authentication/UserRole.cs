/*
 * Role names as upper-case string constants: ADMIN and USER.
 */
namespace SolraDex.AlyCE.Common.Authentication
{
  public static class UserRole
  {
    public const string Admin = "ADMIN";
    public const string User = "USER";
    
  }
}
