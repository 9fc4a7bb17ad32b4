/*
 * Source that raises an event carrying SetRuntimeValueEventArgs.
 */
namespace SolraDex.AlyCE.UI.Common.Components.Controls
{
  using System;

  public interface ICanHandleSetRuntimeValueRequest
  {
    event EventHandler<SetRuntimeValueEventArgs> SetRuntimeValueRequest;
  }
}
