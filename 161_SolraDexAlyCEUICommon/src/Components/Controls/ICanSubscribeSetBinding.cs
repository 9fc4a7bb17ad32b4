/*
 * Lets a component subscribe to a handler of set-binding requests.
 */
namespace SolraDex.AlyCE.UI.Common.Components.Controls
{
  public interface ICanSubscribeSetBinding
  {
    void Subscribe(ICanHandleSetBinding handler);
  }
}
