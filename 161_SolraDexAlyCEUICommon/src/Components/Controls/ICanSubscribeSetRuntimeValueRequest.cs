/*
 * Lets a component subscribe to a source of runtime-value set requests.
 */
namespace SolraDex.AlyCE.UI.Common.Components.Controls
{
  public interface ICanSubscribeSetRuntimeValueRequest
  {
    void Subscribe(ICanHandleSetRuntimeValueRequest handler);
  }
}
