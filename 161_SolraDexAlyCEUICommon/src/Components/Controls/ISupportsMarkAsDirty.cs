/*
 * Control that can be flagged as dirty through SetDirty.
 */
namespace SolraDex.AlyCE.UI.Common.Components.Controls
{
  public interface ISupportsMarkAsDirty
  {
    void SetDirty();
  }
}
