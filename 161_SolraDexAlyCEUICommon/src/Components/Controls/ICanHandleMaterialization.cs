/*
 * Component with paired Materialize and Dematerialize calls.
 */
namespace SolraDex.AlyCE.UI.Common.Components.Controls
{
  public interface ICanHandleMaterialization
  {
    void Materialize();
    void Dematerialize();
  }
}
