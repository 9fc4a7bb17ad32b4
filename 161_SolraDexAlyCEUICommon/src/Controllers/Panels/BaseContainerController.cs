/*
 * Base controller for container components: it turns a container and its children into client
 * render actions and keeps them in step with the client. Add parts start with the subclass's own
 * actions from CreateContainerAddParts, followed by the add parts of a controller that the host
 * creates for each child control. Delete parts come out only while the container is marked as
 * existing on the client. Materialize and Dematerialize pass these parts to SendParts, and a
 * client update that carries Width resizes the container, redoes its layout and sends the new
 * layout data for it and its children.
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

namespace SolraDex.AlyCE.UI.Common.Controllers.Panels {

	public abstract class BaseContainerController : BaseController, IContainerController, ICanHandleGestioniCollegate, ICanComputeLayoutDataUpdates, ICanSendComputedLayoutDataUpdates {
		protected BaseContainerController(BaseComponent component, IMessageBroker broker) : 
			base(component, broker) {
		}
		/// <summary>
		/// Mettiamo il valore proveniente dalla component in piu' se e' visibile....
		/// </summary>
		public override bool CanCreateAddParts {
			get {
				return base.CanCreateAddParts && Component.Visible;
			}
		}

		/// <summary>
		/// Yields the container's own actions; InternalCreateAllAddParts then overwrites each one's
		/// Parent with the component's Parent.
		/// </summary>
		protected abstract IEnumerable<VBRenderAction> CreateContainerAddParts();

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
		/// This is not an iterator, so the form is marked as existing on the client as soon as this
		/// is called, before the returned sequence is enumerated; the cast throws if Component is
		/// not a BaseContainerControl.
		/// </summary>
		protected override IEnumerable<VBRenderAction> InternalCreateAddParts() {
			//Inseriamo i figli nel controllo contenitore, la creazione dei figli
			//e' delegata all'ultimo controller (quello specializzato)
			IFormContainer frame = (BaseContainerControl)Component;
			if (frame.Form != null)
				((IWithClientRepresentation)frame.Form).ExistsOnClient = true;

			return InternalCreateAllAddParts();
		}

		private IEnumerable<VBRenderAction> InternalCreateAllAddParts() {

			foreach (var action in CreateContainerAddParts()) {
				action.Parent = Component.Parent.ToString();
				yield return action;
			}

			var host = Component.Host;
			var enumerable = (IControlEnumerable)Component;
			// A new controller is created for every child on each enumeration, so enumerating the
			// result twice repeats this work.
			foreach (var child in enumerable.GetControls()) {
				var controller = host.CreateController(child);

				//Only for validation
				if (!controller.CanCreateAddParts) {
					if (Logger.IsDebugEnabled())
						Logger.Debug("InternalCreateAllAddParts skipped: CanCreateAddParts=False");
					continue;
				}

				var childActions = controller.CreateAddParts();
				foreach (var action in childActions)
				{
					// A child action keeps any Parent it already has, such as a nested container's
					// own action; only unset ones are attached to this container's Id.
					if (String.IsNullOrEmpty(action.Parent))
						action.Parent = Component.Id.ToString();
					yield return action;
				}
			}
		}

		public void EnsureSendAddPartsIsExecuted() {
			if (!CanCreateAddParts) {
				if (Logger.IsDebugEnabled())
					Logger.Debug("CreateContainerAddParts skipped: CanCreateAddParts=False");
				return;
			}
			var parts = CreateAddParts();
			// The parts are collected once so that Any and SendParts see the same actions instead
			// of running the deferred iterator twice.
			var partsList = parts as IList<VBRenderAction> ?? parts.ToList();
			if (partsList.Any()) {
				SendParts(partsList);
			}
		}

		/// <summary>
		/// This is an iterator, so nothing here runs, including resetting the form's flag, until
		/// the result is enumerated; a container that was never marked as existing on the client
		/// yields no delete actions.
		/// </summary>
		protected override IEnumerable<VBRenderAction> InternalCreateDelParts() {

			var frame = (BaseContainerControl)Component;
			var onClientAlsoContainer = ((IWithClientRepresentation)frame).ExistsOnClient;

			if (onClientAlsoContainer)
			{
				var container = (IFormContainer)frame;
				if (container.Form != null)
					((IWithClientRepresentation)container.Form).ExistsOnClient = false;
			}
			else
			{
				yield break;
			}

			foreach (var action in base.InternalCreateDelParts()) {
				yield return action;
			}

		}

		/// <summary>
		/// Each update becomes a part named layout_action_0, layout_action_1 and so on in one
		/// message, and the message is sent only if at least one update was produced.
		/// </summary>
		void ICanSendComputedLayoutDataUpdates.SendComputedLayoutDataUpdates() {

			var updates = ComputeLayoutDataUpdates();
			var msg = CreateMessage();
			int i = 0;
			foreach (var update in updates) {
				msg.AddPart($"layout_action_{i}", update);
				i++;

			}
			if (i > 0) {
				Broker.SendMessage(msg);
			}
		}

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

		protected IEnumerable<VBRenderAction> CreateChildLayoutData()
		{
			var host = Component.Host;
			var controls = ((IControlEnumerable) Component).GetControls();
			foreach (var control in controls)
			{
				var controller = host.CreateController(control);
				var computeLayoutDataUpdates = controller.ComputeLayoutDataUpdates();
				foreach (var data in computeLayoutDataUpdates)
				{
					yield return data;
				}
			}
		}

		protected override void ReceiveUpdate(VBRenderAction vbr) {
			base.ReceiveUpdate(vbr);
			foreach (var key in vbr.Keys()) {
				// A Width key means a size change: Height is read from the same action, the size
				// is applied, the layout is redone and the resulting layout data is sent back.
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
		/// A null action is ignored; BorderStyle is set as a one-element array holding 0.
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
