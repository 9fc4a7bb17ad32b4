/*
 * Source that raises an event carrying GetRuntimeValueEventArgs.
 */
namespace SolraDex.AlyCE.UI.Common.Components.Controls
{
  using System;

  public interface ICanHandleGetRuntimeValueRequest
  {
    event EventHandler<GetRuntimeValueEventArgs> GetRuntimeValueRequest;
  }
}
