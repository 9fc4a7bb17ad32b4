/*
 * Base controller contract: builds messages and add or delete render actions, receives actions,
 * and sends properties, focus and end-of-operation notices.
 */
namespace SolraDex.AlyCE.UI.Common.Controllers
{
  using System.Collections.Generic;
  using SolraDex.AlyCE.UI.Common.Messages;
  using SolraDex.AlyCE.UI.Common.Models;
  using SolraDex.AlyCE.UI.Shared.Messages;

  public interface IBaseController : ICanHandleGestioniCollegate, ICanComputeLayoutDataUpdates
  {
    ProteoMessage CreateMessage();
    /// <summary>
    /// Each Can flag pairs with the Create method that has the same ending.
    /// </summary>
    bool CanCreateAddParts { get; }
    bool CanCreateDelParts { get; }
    IEnumerable<VBRenderAction> CreateAddParts();
    IEnumerable<VBRenderAction> CreateDelParts();
    void Receive(object action);
    void SendProperty(string key, object val);
    void SendSetFocus();
    void SendEop(OperationInfo operation);
  }
}
