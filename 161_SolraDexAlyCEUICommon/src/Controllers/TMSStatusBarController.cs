/*
 * Shows the status bar's message on the client's informational line. Instead of adding a control,
 * creation yields a single system action with the sub-command infoline, keyed by the status bar's
 * id, whose value is the encoded message.
 */
using System.Collections.Generic;
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Components.Controls;
using SolraDex.AlyCE.UI.Common.Messages;
using SolraDex.AlyCE.UI.Common.Programs;

namespace SolraDex.AlyCE.UI.Common.Controllers
{
    /// <summary>
    ///     Classe per la gestione della StatusBar
    /// </summary>
    /// <remarks>La statusBar ha solo un messaggio di Informational Line</remarks>
    internal class TMSStatusBarController : BaseMessageController
    {
        #region Ctors

        public TMSStatusBarController(BaseComponent component, IMessageBroker broker)
            : base(component, broker)
        {
        }

        #endregion

        #region BaseController

        protected override IEnumerable<VBRenderAction> InternalCreateAddParts()
        {
            var statusBar = (TMSStatusBar) Component;
            string identifier = statusBar.Id.ToString();
            // The message goes through the same Encode step used by the progress bar controller
            // before it is placed in Value.
            string message = Encode(statusBar.Message);

            var addInfoLine = new VBRenderAction(identifier)
                                  {
                                      Action = "system", 
                                      SubExecute = "infoline", 
                                      Value = message
                                  };
            yield return addInfoLine;
        }
        #endregion
    }
}
