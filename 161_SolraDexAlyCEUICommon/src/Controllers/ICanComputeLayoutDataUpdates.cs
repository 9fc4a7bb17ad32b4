/*
 * Produces a sequence of render actions for layout data updates.
 */
namespace SolraDex.AlyCE.UI.Common.Controllers
{
  using System.Collections.Generic;
  using SolraDex.AlyCE.UI.Common.Messages;

  public interface ICanComputeLayoutDataUpdates
  {
    IEnumerable<VBRenderAction> ComputeLayoutDataUpdates();
  }
}
