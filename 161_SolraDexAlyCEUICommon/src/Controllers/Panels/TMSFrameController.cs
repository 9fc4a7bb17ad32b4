/*
 * Builds the one "add" render action that describes a frame to the client, carrying its scroll
 * flag, border-dependent caption or windowless attributes, and back colour.
 */
using System.Collections.Generic;
using Newtonsoft.Json.Linq;
using SolraDex.AlyCE.UI.Common.Auth;
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Components.Controls;
using SolraDex.AlyCE.UI.Common.Components.Controls.Panels;
using SolraDex.AlyCE.UI.Common.Messages;
using SolraDex.AlyCE.UI.Common.Programs;

namespace SolraDex.AlyCE.UI.Common.Controllers.Panels
{
	public class TMSFrameController : BaseContainerController
	{
		public TMSFrameController(BaseComponent component, IMessageBroker broker) : base(component, broker)
		{
		}

		protected override IEnumerable<VBRenderAction> CreateContainerAddParts()
		{
			var vbr = new VBRenderAction(Component.Id.ToString()) { Action = "add", Type = "frame" };
			AddDefaults(vbr);
			
			// The cast throws InvalidCastException if this controller was given a component that
			// is not a TMSFrame.
			TMSFrame frame = (TMSFrame)Component;
			
			if (frame.IsScrollable) {
                vbr.SetAttribute("Scrollable", true);
            }

            if (frame.HasBorder)
            {
                // A caption is sent only for a bordered frame whose caption is non-empty.
                if (!string.IsNullOrEmpty(frame.Caption))
                {
                    vbr.SetAttribute("Caption", Encode(frame.Caption));
                }
            }
            else
            {
                // A borderless frame gets the windowless attributes instead and never a caption.
                AddWindowlessAttributes(vbr);
            }

            if (!string.IsNullOrEmpty(frame.BackColor))
            {
                vbr.SetAttribute("BackColor", frame.BackColor);
            }

            yield return vbr;
		}
	}
}
