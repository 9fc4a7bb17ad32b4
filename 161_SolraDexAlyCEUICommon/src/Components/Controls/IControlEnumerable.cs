/*
 * Component enumerable that also yields its BaseControl instances.
 */
namespace SolraDex.AlyCE.UI.Common.Components.Controls
{
  using System.Collections.Generic;

  public interface IControlEnumerable : IComponentEnumerable
  {
    IEnumerable<BaseControl> GetControls();
  }
}
