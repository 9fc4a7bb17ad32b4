/*
 * Starts another program from its start info and passes a message back to the calling program.
 */
namespace SolraDex.AlyCE.UI.Common.Controllers
{
  using SolraDex.AlyCE.UI.Common.Messages;
  using SolraDex.AlyCE.UI.Shared.Messages;

  public interface ICanHandleGestioniCollegate
  {
    void StartProgram(StartProgramInfo info);
    void NotifyDataToCallerProgram(ProteoMessage msg);
  }
}
