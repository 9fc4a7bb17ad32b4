/*
 * Holds a settable form and a settable callback for sending data to the caller program.
 */
namespace SolraDex.AlyCE.UI.Common.Components.Controls
{
  using System;
  using SolraDex.AlyCE.UI.Common.Components;

  public interface IFormContainer
  {
    BaseForm Form { get; set; }
    Action SendDataToCallerProgram { get; set; }
  }
}
