/*
 * Disposable container with a Guid id, layout info and a layout manager, which accepts controls
 * and lays them out.
 */
namespace SolraDex.AlyCE.UI.Common.Components.Controls
{
  using System;

  using SolraDex.AlyCE.UI.Common.Layouts;

  public interface IContainerControl : IControlEnumerable, IComponentEnumerable, IDisposable
  {
    Guid Id { get; }
    ILayoutInfo LayoutInfo { get; }
    ILayoutManager LayoutManager { get; }
    void AddControl(BaseControl control);
    void DoLayout();
  }
}
