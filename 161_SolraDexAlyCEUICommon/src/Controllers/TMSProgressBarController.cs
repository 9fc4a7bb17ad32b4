/*
 * Builds and drives a client-side progress bar. Creation emits one add action with a fixed 0–100
 * range, a starting value of 0 and the encoded message as detail text. When the component is
 * indeterminate, that action shows a loading animation instead of the bar. Afterwards SetMessage,
 * SetPercentage and Hide each send a single property update to the client control that already
 * exists.
 */
using System;
using System.Collections.Generic;
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Components.Controls;
using SolraDex.AlyCE.UI.Common.Helpers;
using SolraDex.AlyCE.UI.Common.Messages;
using SolraDex.AlyCE.UI.Common.Programs;

namespace SolraDex.AlyCE.UI.Common.Controllers
{
    /// <summary>
    /// Controller of the ProgressBar component.
    /// </summary>
    public class TMSProgressBarController : BaseMessageController, IProgressBarController
    {
        #region Consts
        /// <summary>
        /// Bounds of the range sent at creation, also used to clamp every percentage update.
        /// </summary>
        const int MinVal = 0;
        const int MaxVal = 100;
        #endregion

        #region Ctors

        public TMSProgressBarController(BaseComponent component, IMessageBroker broker)
            : base(component, broker)
        {
        }

        #endregion

        #region Creazione

        protected override IEnumerable<VBRenderAction> InternalCreateAddParts()
        {
            TMSProgressBar c = (TMSProgressBar)Component;

            VBRenderAction v = new VBRenderAction(c.Id.ToString())
                                   {
                                       Action = "add",
                                       Type = "progressbar",
                                       Parent = c.Parent.ToString()
                                   };
            AddDefaults(v);

            v.SetAttribute("Zindex", 1000);
            v.SetAttribute("Style", "0");
            v.SetAttribute("HeaderVisible", false);
            v.SetAttribute("DetailVisible", true);

            string detailText = Encode(c.Message);
            v.SetAttribute("DetailText", detailText);

            v.SetAttribute("Min", MinVal);
            v.SetAttribute("Max", MaxVal);
            v.SetAttribute("Value", 0);

            // The two modes exclude each other: the animation and the bar visibility are always
            // set to opposite values.
            bool isIndeterminated = c.Indeterminate;
            v.SetAttribute("LoadingAnimation", isIndeterminated);
            v.SetAttribute("ProgressBarVisible", !isIndeterminated);

            yield return v;
        }

        #endregion

        #region IProgressBarController

        public void SetMessage(string message)
        {
            // The message is encoded the same way as at creation before it is sent.
            SendProperty("DetailText", Encode(message));
        }

        /// <summary>
        /// Aggiorna la barra della percentuale di caricamento
        /// </summary>
        /// <param name="percentage">Percentuale di caricamento derminata dal caller</param>
        public void SetPercentage(int percentage)
        {
            // Out-of-range values are clamped, not rejected: 150 is sent as 100 and -5 as 0.
            SendProperty("Value", Math.Min(MaxVal, Math.Max(MinVal, percentage)));
        }

        /// <summary>
        /// Nasconde la barra di caricamento
        /// </summary>
        public void Hide()
        {
            SendProperty("Visible", false);
        }

        #endregion
    }
}
