/*
 * A cloneable principal that adds user name, password, admin flag, numeric id and the user's
 * group.
 */
using System;

namespace SolraDex.AlyCE.Common.Authentication
{
  public interface IUserAccount : System.Security.Principal.IPrincipal, ICloneable
  {
    string UserName { get; set; }
    string Password { get; set; }
    bool IsAdmin { get; set; }
    int UserId { get; set; }
    IApplicationGroup UserGroup { get; set; }
  }
}
