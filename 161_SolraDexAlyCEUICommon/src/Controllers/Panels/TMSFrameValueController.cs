/*
 * Controller for a value container that builds, sends and lays out a client frame and its children
 * along the same path as BaseContainerController, but derives directly from BaseController. Its
 * frame action is marked scrollable, enabled and windowless, and child add parts are requested
 * without checking each child's CanCreateAddParts. Width updates from the client resize the
 * container, redo its layout and send fresh layout data back.
 */
using Newtonsoft.Json.Linq;
using System;
using System.Collections.Generic;
using System.Linq;
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Components.Controls;
using SolraDex.AlyCE.UI.Common.Helpers;
using SolraDex.AlyCE.UI.Common.Layouts;
using SolraDex.AlyCE.UI.Common.Messages;
using SolraDex.AlyCE.UI.Common.Programs;
using SolraDex.AlyCE.UI.Shared.Messages;
using SolraDex.AlyCE.UI.Common.Components.Controls.Panels;

namespace SolraDex.AlyCE.UI.Common.Controllers.Panels{

	public class TMSFrameValueController : BaseController, IContainerController, ICanHandleGestioniCollegate, ICanComputeLayoutDataUpdates, ICanSendComputedLayoutDataUpdates {
		public TMSFrameValueController( BaseComponent component, IMessageBroker broker) : base( component, broker) {
		}

		/// <summary>
		/// A hidden component is never materialized, whatever the base allows.
		/// </summary>
		public override bool CanCreateAddParts {
			get {
				return base.CanCreateAddParts && Component.Visible;
			}
		}

		//Aggiunta metodo per materializzare il frame
		public void Materialize() {

			if (!CanCreateAddParts) {
				if (Logger.IsWarnEnabled())
					Logger.Warn("Materialize skipped: CanCreateAddParts=False");
				return;
			}
		
			var addParts = CreateAddParts();
			SendParts(addParts);

		}
		//Aggiunta metodo per dematerializzare il frame
		public void Dematerialize() {

			if(!CanCreateDelParts)
			{
				if (Logger.IsWarnEnabled())
					Logger.Warn("Dematerialize skipped: CanCreateDelParts=False");
				return;
			}

			var delParts = CreateDelParts();
			SendParts(delParts);

		}


		/// <summary>
		/// Unlike BaseContainerController, no form is marked as existing on the client before the
		/// parts are produced.
		/// </summary>
		protected override IEnumerable<VBRenderAction> InternalCreateAddParts() {
			return InternalCreateAllAddParts();
		}

		private IEnumerable<VBRenderAction> InternalCreateAllAddParts() {

			foreach (var action in CreateContainerAddParts()) {
				// The frame is always attached to the component's Parent, overwriting any Parent
				// set by CreateContainerAddParts.
				action.Parent = Component.Parent.ToString();
				yield return action;
			}

			var host = Component.Host;
			var enumerable = (IControlEnumerable)Component;
			foreach (var child in enumerable.GetControls()) {
				var controller = host.CreateController(child);
				// Every child's add parts are requested, with no CanCreateAddParts check on its
				// controller.
				var childActions = controller.CreateAddParts();
				foreach (var action in childActions)
				{
					// Only child actions with no Parent are attached to this frame's Id, so nested
					// containers keep their own parents.
					if (String.IsNullOrEmpty(action.Parent))
						action.Parent = Component.Id.ToString();
					yield return action;
				}
			}
		}

		protected IEnumerable<VBRenderAction> CreateContainerAddParts() {
			var action = new VBRenderAction(Component.Id.ToString()) { Action = "add", Type = "frame" };
			AddDefaults(action);

			//Cambia i valori dei settaggi per la componente
			action.SetAttribute("Scrollable", true);
			action.SetAttribute("Enabled", true);

			AddWindowlessAttributes(action);
			yield return action;
		}

		public void EnsureSendAddPartsIsExecuted() {
			if (!CanCreateAddParts) {
				if (Logger.IsDebugEnabled())
					Logger.Debug("CreateContainerAddParts skipped: CanCreateAddParts=False");
				return;
			}
			var parts = CreateAddParts();
			// The parts are collected once so that the check and the send share a single
			// enumeration of the iterator.
			var partsList = parts as IList<VBRenderAction> ?? parts.ToList();
			if (partsList.Any()) {
				SendParts(partsList);
			}
		}

		protected override IEnumerable<VBRenderAction> InternalCreateDelParts() {

			var frame = (BaseContainerValueControl)Component;
			var onClientAlsoContainer = ((IWithClientRepresentation)frame).ExistsOnClient;

			yield break;
		}
		
		void ICanSendComputedLayoutDataUpdates.SendComputedLayoutDataUpdates() {

			var updates = ComputeLayoutDataUpdates();
			var msg = CreateMessage();
			// Updates are numbered layout_action_0, layout_action_1 and so on; an empty sequence
			// sends no message.
			int i = 0;
			foreach (var update in updates) {
				msg.AddPart($"layout_action_{i}", update);
				i++;

			}
			if (i > 0) {
				Broker.SendMessage(msg);
			}
		}

		/// <summary>
		/// The frame's own layout data comes first, then each child's from a newly created
		/// controller.
		/// </summary>
		protected override IEnumerable<VBRenderAction> InternalComputeLayoutDataUpdates() {

			var containerData = base.InternalComputeLayoutDataUpdates();
			foreach (var data in containerData) {
				yield return data;
			}
			var childData = CreateChildLayoutData();
			foreach (var data in childData) {
				yield return data;
			}
		}

		protected IEnumerable<VBRenderAction> CreateChildLayoutData() {
			var host = Component.Host;
			var controls = ((IControlEnumerable)Component).GetControls();
			foreach (var control in controls) {
				var controller = host.CreateController(control);
				var computeLayoutDataUpdates = controller.ComputeLayoutDataUpdates();
				foreach (var data in computeLayoutDataUpdates) {
					yield return data;
				}
			}
		}

		protected override void ReceiveUpdate(VBRenderAction vbr) {
			base.ReceiveUpdate(vbr);
			foreach (var key in vbr.Keys()) {
				// Width triggers the resize: Height is read from the same action, the size is
				// applied, and the layout is redone and sent back.
				if (String.Equals("Width", key)) {
					var _parent = (IContainerControl)Component;
					int width = Utils.ToInt((string)vbr.GetAttribute("Width"));
					int height = Utils.ToInt((string)vbr.GetAttribute("Height"));
					((ILayoutInfoSet)_parent.LayoutInfo).Size = new System.Windows.Size(width, height);
					_parent.DoLayout();
					((ICanSendComputedLayoutDataUpdates)this).SendComputedLayoutDataUpdates();
				}
			}
		}

		/// <summary>
		/// A null action is ignored; RenderAsWindowless is set to true and BorderStyle to a
		/// one-element array holding 0.
		/// </summary>
		protected void AddWindowlessAttributes(VBRenderAction action) {
			if (action == null) {
				return;
			}
			action.SetAttribute("RenderAsWindowless", true);

			var attr = new JValue(0);
			action.SetAttribute("BorderStyle", new JArray() {attr});
		}
	}
}
