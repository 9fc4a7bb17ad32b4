/*
 * Lets a component subscribe to a source of runtime-value get requests.
 */
namespace SolraDex.AlyCE.UI.Common.Components.Controls
{
  public interface ICanSubscribeGetRuntimeValueRequest
  {
    void Subscribe(ICanHandleGetRuntimeValueRequest handler);
  }
}
