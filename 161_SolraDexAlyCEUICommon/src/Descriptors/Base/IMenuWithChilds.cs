/*
 * Menu that maps each child BaseControl to its control descriptor.
 */
namespace SolraDex.AlyCE.UI.Common.Descriptors.Base
{
  using System.Collections.Generic;
  using SolraDex.AlyCE.UI.Common.Components;

  public interface IMenuWithChilds
  {
    IDictionary<BaseControl, ControlDescriptor> BaseControlDescriptors { get; }
  }
}
