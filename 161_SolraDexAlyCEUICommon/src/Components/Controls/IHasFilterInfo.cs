/*
 * Exposes filter info directly and also through a provider function.
 */
namespace SolraDex.AlyCE.UI.Common.Components.Controls
{
  using System;
  using SolraDex.AlyCE.UI.Common.Models;

  public interface IHasFilterInfo
  {
    FilterInfo Info { get; }
    Func<FilterInfo> InfoProvider { get; }
  }
}
