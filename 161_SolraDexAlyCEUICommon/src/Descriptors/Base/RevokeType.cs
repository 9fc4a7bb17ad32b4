/*
 * Revoke kinds; Undefined comes first, so it is the default value.
 */
namespace SolraDex.AlyCE.UI.Common.Descriptors.Base
{
  public enum RevokeType
  {
    Undefined,
    SideBar,
    SideBarItem
  }
}
