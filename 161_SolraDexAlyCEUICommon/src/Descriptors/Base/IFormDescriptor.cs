/*
 * Form descriptor that enumerates control descriptors and exposes layout info, form info and a
 * toolbar flag, with an Init call.
 */
namespace SolraDex.AlyCE.UI.Common.Descriptors.Base
{
  using System.Collections.Generic;
  using SolraDex.AlyCE.UI.Common.Components;
  using SolraDex.AlyCE.UI.Common.Layouts;

  public interface IFormDescriptor : IEnumerable<ControlDescriptor>
  {
    ILayoutInfo LayoutInfo { get; }
    FormDescriptorInfo FormInfo { get; }
    bool ToolbarEnabled { get; }
    void Init();
  }
}
