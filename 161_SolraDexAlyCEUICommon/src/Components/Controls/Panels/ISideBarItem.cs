/*
 * Side bar entry that adds a group name to an item.
 */
namespace SolraDex.AlyCE.UI.Common.Components.Controls.Panels
{
  public interface ISideBarItem : IItem
  {
    string GroupName { get; }
  }
}
