/*
 * Sends layout data updates that have already been computed.
 */
namespace SolraDex.AlyCE.UI.Common.Controllers.Panels
{
  public interface ICanSendComputedLayoutDataUpdates
  {
    void SendComputedLayoutDataUpdates();
  }
}
