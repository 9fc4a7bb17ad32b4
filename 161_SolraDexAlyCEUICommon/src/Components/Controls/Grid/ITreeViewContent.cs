/*
 * Tree node content with property get and set access, a grouping test and child nodes.
 */
namespace SolraDex.AlyCE.UI.Common.Components.Controls.Grid
{
  using System.Collections.Generic;
  using SolraDex.AlyCE.Shared;

  public interface ITreeViewContent : IGetSetPropertyValue, IGetPropertyValue
  {
    bool IsGrouping();
    IList<ITreeViewContent> Children { get; }
  }
}
