/*
 * Disposable source that yields component identifiers as Guids.
 */
namespace SolraDex.AlyCE.UI.Common.Components.Controls
{
  using System;
  using System.Collections.Generic;
  
  public interface IComponentEnumerable : IDisposable
  {
    IEnumerable<Guid> GetComponents();
  }
}
