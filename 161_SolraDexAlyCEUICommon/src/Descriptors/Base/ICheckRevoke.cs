/*
 * Checks an item that carries revoke data and returns a bool.
 */
namespace SolraDex.AlyCE.UI.Common.Descriptors.Base
{
  public interface ICheckRevoke
  {
    bool CheckRevoke(IWithRevoke item);
  }
}
