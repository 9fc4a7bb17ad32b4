/*
 * Connects a UI component to a message broker. It builds render actions that describe the
 * component, wraps them in messages from CreateMessage, sends them through the broker, and
 * dispatches actions coming back from the client to the component. CreateAddParts and
 * CreateDelParts toggle the component's client-side existence flag. Together with IsActive, that
 * flag decides whether later execute, property and layout messages go out at all. For acknowledged
 * client actions that carry an "opid", HandleAck stores the id on the parent form's Operation
 * before dispatch. HandleOp runs after dispatch and, if the operation is still there, clears it
 * and sends "eop". StartProgram takes over a pending operation by moving its id into the start
 * request.
 */
using NLog;
using Newtonsoft.Json.Linq;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Input;
using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.Shared.Diagnostics;
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Components.Controls;
using SolraDex.AlyCE.UI.Common.Components.Controls.Panels;
using SolraDex.AlyCE.UI.Common.Components.Shortcuts;
using SolraDex.AlyCE.UI.Common.Helpers;
using SolraDex.AlyCE.UI.Common.Messages;
using SolraDex.AlyCE.UI.Common.Models;
using SolraDex.AlyCE.UI.Common.Programs;
using SolraDex.AlyCE.UI.Shared.Messages;
using Utils = SolraDex.AlyCE.UI.Common.Helpers.Utils;
using SolraDex.AlyCE.Services;

namespace SolraDex.AlyCE.UI.Common.Controllers
{
	public abstract class BaseController : IBaseController, ICanHandleGestioniCollegate, ICanComputeLayoutDataUpdates
	{
		#region statics & fields
		/// <summary>
		/// Key under which NotifyDataToCallerProgram reads the string payload from a message's
		/// Parts.
		/// </summary>
		public const string DataKey = "data";
		/// <summary>
		/// When true, InternalSendParts sends each part in its own message instead of one combined
		/// message.
		/// </summary>
		private static readonly bool SplitMessageForDebug = false;

		/// <summary>
		/// Shared zero-length result that ComputeLayoutDataUpdates returns when no layout update is
		/// due.
		/// </summary>
		protected static readonly VBRenderAction[] EmptyPartsArray = new VBRenderAction[0];
		protected static readonly ILogManager Logger = FrameworkServices.Logger;
		#endregion

		#region ctor(s)
		/// <summary>
		/// Both dependencies are required; a null argument throws ArgumentNullException.
		/// </summary>
		protected BaseController(BaseComponent component, IMessageBroker broker)
		{
			if (component == null) throw new ArgumentNullException("component");
			if (broker == null) throw new ArgumentNullException("broker");

			this.Component = component;
			this.Broker = broker;
		}
		#endregion

		#region base props
		protected readonly BaseComponent Component;
		protected readonly IMessageBroker Broker;
		#endregion

		#region helper props
		/// <summary>
		/// True only when the component is active and, if it implements IWithClientRepresentation,
		/// already exists on the client. Components without a client representation count as
		/// present. SendExecute, SendProperty and the layout update path all check this.
		/// </summary>
		protected bool MessageShouldBeHandled
		{
			get
			{
				if (this.Component == null || !this.Component.IsActive)
					return false;

				var cc = this.Component as IWithClientRepresentation;
				return cc == null ? true : cc.ExistsOnClient;
			}
		}
		#endregion

		#region ICanHandleUI_Gestisci
		/// <summary>
		/// Add parts are allowed only for an active component that is not yet on the client. The
		/// direct cast means the component must implement IWithClientRepresentation, or an
		/// InvalidCastException is thrown.
		/// </summary>
		public virtual bool CanCreateAddParts
		{
			get
			{
				if (this.Component == null || !this.Component.IsActive)
					return false;
				var cc = (IWithClientRepresentation)this.Component;
				return !cc.ExistsOnClient;
			}
		}

		/// <summary>
		/// ToList runs the subclass's iterator to completion before ExistsOnClient is set to true.
		/// If building the parts throws, the flag stays unchanged.
		/// </summary>
		public IEnumerable<VBRenderAction> CreateAddParts()
		{
			var parts = this.InternalCreateAddParts().ToList();
			var cc = this.Component as IWithClientRepresentation;
			if (cc != null)
				cc.ExistsOnClient = true;
			return parts;
		}

		/// <summary>
		/// Subclasses yield the render actions that create the control on the client; AddDefaults
		/// supplies the common attributes.
		/// </summary>
		protected abstract IEnumerable<VBRenderAction> InternalCreateAddParts();
		#endregion

		#region ICanHandleUI_Gestisci
		/// <summary>
		/// Mirror of CanCreateAddParts: delete parts apply only to an active component that exists
		/// on the client.
		/// </summary>
		public bool CanCreateDelParts
		{
			get
			{
				if (this.Component == null || !this.Component.IsActive)
					return false;
				var cc = (IWithClientRepresentation)this.Component;
				return cc.ExistsOnClient;
			}
		}

		/// <summary>
		/// Parts are built first and then ExistsOnClient is reset to false. After that,
		/// MessageShouldBeHandled suppresses further execute and property sends for this component.
		/// </summary>
		public IEnumerable<VBRenderAction> CreateDelParts()
		{
			var parts = this.InternalCreateDelParts().ToList();
			var cc = this.Component as IWithClientRepresentation;
			if (cc != null)
				cc.ExistsOnClient = false;
			return parts;
		}

		/// <summary>
		/// By default a single "del" action is addressed by the component's Id string.
		/// </summary>
		protected virtual IEnumerable<VBRenderAction> InternalCreateDelParts()
		{
			var vbr = new VBRenderAction(Component.Id.ToString()) { Action = "del" };
			yield return vbr;
		}

		protected void SendParts(IEnumerable<VBRenderAction> parts)
		{
			InternalSendParts(parts);
		}
		/// <summary>
		/// Parts are keyed "add_action_N", numbered from 0 in enumeration order. For example, three
		/// parts become add_action_0, add_action_1 and add_action_2 in one message. An empty
		/// sequence still sends one message with no parts on the combined path.
		/// </summary>
		private void InternalSendParts(IEnumerable<VBRenderAction> parts)
		{
			int i = 0;

			if (SplitMessageForDebug)
			{
				foreach (var part in parts)
				{
					var singlePartMsg = this.CreateMessage();
					// The counter keeps running across the separate messages, so keys stay
					// distinct in split mode too.
					var key = String.Format("add_action_{0}", i++);
					singlePartMsg.AddPart(key, part);
					this.Broker.SendMessage(singlePartMsg);
				}
			}
			else
			{
				var multiPartMsg = this.CreateMessage();
				foreach (var part in parts)
				{
					var key = String.Format("add_action_{0}", i++);
					multiPartMsg.AddPart(key, part);
				}
				this.Broker.SendMessage(multiPartMsg);
			}
		}
		#endregion

		#region create/send msgs
		/// <summary>
		/// Template for every outgoing control message: an Execute-type UI message with direction
		/// Proteo_To_Device and the ControlCollection command. Subclasses may override it to change
		/// the envelope.
		/// </summary>
		public virtual ProteoMessage CreateMessage()
		{
			return new ProteoMessage
			{
				MessageType = ProteoMessageType.Execute,
				Direction = ProteoMessageDirection.Proteo_To_Device,
				ProgramType = ProteoProgramType.UI,
				ProteoToDeviceCommand = ProteoToDeviceCommands.ControlCollection
			};
		}
		#endregion

		#region UI send/receive
		/// <summary>
		/// The ack is answered before dispatch so HandleAck can place the opid on the form.
		/// Dispatch then depends on Action: "upd", "event" or "querydata". HandleOp sits in
		/// finally, so the operation is closed even when dispatch throws, including the
		/// NotSupportedException for unknown actions. A non-VBRenderAction argument fails at the
		/// cast.
		/// </summary>
		public void Receive(object action)
		{
			if (action == null)
				throw new ArgumentNullException("action");

			var vbr = (VBRenderAction)action;
			this.HandleAck(vbr);

			try
			{
				if (String.Equals(vbr.Action, "upd"))
					this.ReceiveUpdate(vbr);
				else if (String.Equals(vbr.Action, "event"))
					this.ReceiveEvent(vbr);
				else if (String.Equals(vbr.Action, "querydata"))
					this.HandleQueryData(vbr);
				else
					throw new NotSupportedException(String.Format("action unhandled: {0}", vbr.Action));
			}
			finally
			{
				this.HandleOp(vbr);
			}
		}

		/// <summary>
		/// Only acknowledged actions get a reply. When an "opid" attribute is present, the id is
		/// echoed in the "ack" execute and a new OperationInfo is stored on the nearest form.
		/// Without an opid, "ack" goes out with no parameters.
		/// </summary>
		protected void HandleAck(VBRenderAction vbr)
		{
			if (vbr == null)
				throw new ArgumentNullException("vbr");

			if (!vbr.Ack)
				return;

			if (Logger.IsDebugEnabled())
				Logger.Debug("ack from {0}", vbr.Control);

			Dictionary<String, Object> parameters = null;
			if (vbr.HasAttribute("opid"))
			{
				var opId = (String)vbr.GetAttribute("opid");
				parameters = new Dictionary<String, Object> { { "opid", opId } };
				var form = this.Component.TryGetForm(true);
				if (form != null)
				{
					var op = new Models.OperationInfo(opId);
					form.Operation = op;
				}
			}

			this.SendExecute("ack", parameters);
		}

		/// <summary>
		/// Runs after dispatch. If the form's Operation is now null, for example because
		/// StartProgram consumed it while the action was handled, no eop is sent here. Otherwise
		/// the operation is cleared and "eop" is sent with the same id. When no form is found, only
		/// a warning is logged and the eop is still sent.
		/// </summary>
		private void HandleOp(VBRenderAction vbr)
		{
			if (vbr == null)
				throw new ArgumentNullException("vbr");

			if (!vbr.Ack)
				return;

			if (!vbr.HasAttribute("opid"))
				return;

			var opId = (String)vbr.GetAttribute("opid");

			var form = this.Component.TryGetForm(true);

			if (form == null && Logger.IsWarnEnabled())
				Logger.Warn("HandleOp: form null");

			if (form != null && form.Operation == null)
			{
				if (Logger.IsInfoEnabled())
					Logger.Info("opid '{0}' from '{1}' deferred", opId, vbr.Control);

				return;
			}

			if (Logger.IsDebugEnabled())
				Logger.Debug("opid '{0}' from '{1}' handled", opId, vbr.Control);

			if (form != null)
				form.Operation = null;

			this.SendEop(new Models.OperationInfo(opId));
		}

		/// <summary>
		/// A null operation is ignored. SendExecute can still drop the message when the component
		/// is not handled; it logs that case at warn level.
		/// </summary>
		public void SendEop(OperationInfo operation)
		{
			if (operation == null)
				return;

			if (Logger.IsInfoEnabled())
				Logger.Info("eop sent: '{0}'", operation);

			var opId = operation.OperationId;
			IDictionary<String, Object> parameters = new Dictionary<String, Object>
			{
				{ "opid", opId }
			};
			this.SendExecute("eop", parameters);
		}

		/// <summary>
		/// Dispatch depends on vbr.Type; types not listed are ignored here, and overrides can add
		/// more cases.
		/// </summary>
		protected virtual void ReceiveEvent(VBRenderAction vbr)
		{
			if (vbr == null)
				throw new ArgumentNullException("vbr");

			var type = vbr.Type;

			switch (type)
			{
				/* no group action -> handle forwarded */
				case BaseEvents.KeyEvent:
					{
						// Values go through Convert.ToInt32, so any convertible attribute type
						// works. A negative charCode means there is no character and is passed as
						// null.
						var keyCode = Convert.ToInt32(vbr.GetAttribute("keyCode"));
						var shift = Convert.ToInt32(vbr.GetAttribute("shift"));
						var charCode = Convert.ToInt32(vbr.GetAttribute("charCode"));
						char? @char = charCode < 0 ? default(char?) : (char)charCode;
						this.HandleKeyEvent(keyCode, shift, @char);
						return;
					}
				/* no group action -> handle forwarded */
				case BaseEvents.Evt100:
					this.DelegateExecutionToContextItem(vbr);
					break;
				/* no group action -> handle forwarded */
				case ClickEvents.ClickMenu:
					{
						// Opens the component's context menu if it has one; otherwise the event is
						// dropped.
						var container = this.Component as IWithContextMenu;
						if (container != null && container.ContextMenu != null)
						{
							container.ContextMenu.Show();
							return;
						}
						break;
					}
				/* no group action -> overrideable handler */
				case BaseEvents.GotFocus:
					this.Component.OnGotFocus();
					break;
			}

		}

		/// <summary>
		/// Every shortcut whose key and modifier match is run, not only the first match. The list
		/// is copied first, so actions that change Shortcuts do not disturb the loop. The component
		/// must be a BaseControl.
		/// </summary>
		protected virtual void HandleKeyEvent(Int32 keyCode, Int32 shiftCode, Char? @char)
		{
			foreach (var shortcut in ((BaseControl)this.Component).Shortcuts.ToList())
			{
				if (TryExec(shortcut, keyCode, shiftCode))
				{
					if (Logger.IsDebugEnabled())
						Logger.Debug("Shortcut '{0}' executed", shortcut);
				}
			}
		}

		/// <summary>
		/// Subclasses return true to send their shortcut key codes to the client through
		/// AllowedChars.
		/// </summary>
		protected virtual Boolean CanHandleShortcuts { get { return false; } }

		private static readonly Int32[] EmptyAllowedChars = new Int32[0];

		/// <summary>
		/// Returns the distinct key codes of the control's shortcuts, or the shared empty array
		/// when shortcuts are not handled. AddAllowedChars sends the codes only when the result is
		/// non-empty.
		/// </summary>
		protected virtual Int32[] AllowedChars
		{
			get
			{
				var c = (BaseControl)this.Component;
				if (this.CanHandleShortcuts == false)
					return EmptyAllowedChars;
				return c.Shortcuts.Select(s => s.Key.KeyCode()).Distinct().ToArray();
			}
		}

		/// <summary>
		/// Matches only when both the key code and the converted modifier code equal the received
		/// values. For example, if the key code matches but the client sends shift 1 and the
		/// shortcut's modifier converts to 0, the result is false. A match returns true even when
		/// Action is null.
		/// </summary>
		protected static Boolean TryExec(BaseShortcut shortcut, Int32 keyCode, Int32 shiftCode)
		{
			if (shortcut == null)
				throw new ArgumentNullException("shortcut");

			if (keyCode != shortcut.Key.KeyCode())
				return false;

			var modif = shortcut.Modifiers.ToRvbModifier();
			if (shiftCode != modif)
				return false;

			if (shortcut.Action != null)
				shortcut.Action.Invoke();
			return true;
		}

		/// <summary>
		/// Copies client-reported Visible, Enabled and ReadOnly values onto the component; each
		/// value is unboxed and must be a Boolean. A "ListIndex" key forwards the whole action to
		/// the context menu. Any other key is ignored.
		/// </summary>
		protected virtual void ReceiveUpdate(VBRenderAction vbr)
		{
			if (vbr == null)
				throw new ArgumentNullException("vbr");

			foreach (String key in vbr.Keys())
			{
				if (String.Equals("Visible", key))
					this.Component.Visible = (Boolean)vbr.GetAttribute("Visible");
				else if (String.Equals("Enabled", key))
					this.Component.Enabled = (Boolean)vbr.GetAttribute("Enabled");
				else if (String.Equals("ReadOnly", key))
					this.Component.ReadOnly = (Boolean)vbr.GetAttribute("ReadOnly");
				else if (String.Equals("ListIndex", key))
					this.DelegateExecutionToContextItem(vbr);
			}
		}

		/// <summary>
		/// Passes the unchanged action to a controller that the host creates for the context menu.
		/// Components without IWithContextMenu drop it.
		/// </summary>
		private void DelegateExecutionToContextItem(VBRenderAction vbr)
		{
			var container = this.Component as IWithContextMenu;
			if (container == null)
				return;

			var controller = this.Component.Host.CreateController(container.ContextMenu);
			controller.Receive(vbr);
		}

		/// <summary>
		/// By default data queries are ignored.
		/// </summary>
		protected virtual void HandleQueryData(VBRenderAction vbr) { }

		/// <summary>
		/// A null or empty subExecute throws. When the component is not handled, the message is
		/// dropped: a dropped "eop" is logged at warn level and any other at debug. Parameters
		/// become attributes of one "execute" action, sent in a single message.
		/// </summary>
		public virtual void SendExecute(String subExecute, IDictionary<String, Object> parameters = null)
		{
			if (String.IsNullOrEmpty(subExecute))
				throw new ArgumentNullException("subExecute");

			if (this.MessageShouldBeHandled == false)
			{
				if (Equals("eop", subExecute))
				{
					if (Logger.IsWarnEnabled())
						Logger.Warn("SendExecute '{0}' ignored", subExecute);
				}
				else
				{
					if (Logger.IsDebugEnabled())
						Logger.Debug("SendExecute '{0}' ignored", subExecute);
				}
				return;
			}

			var vbr = new VBRenderAction(Component.Id.ToString()) { Action = "execute", SubExecute = subExecute };

			if (parameters != null)
				foreach (var p in parameters.Keys)
					vbr.SetAttribute(p, parameters[p]);

			var msg = this.CreateMessage();
			msg.AddPart("execute", vbr);

			this.Broker.SendMessage(msg);
		}
		#endregion

		#region forms-field send
		/// <summary>
		/// Sends one property change as an "upd" action. Null Caption and Tooltip values become
		/// empty strings, and Tooltip is sent under the "tooltip" attribute. Valid is inverted into
		/// "Error", so Valid=false sends Error=true. Other keys pass through unchanged.
		/// </summary>
		public virtual void SendProperty(String key, Object val)
		{
			if (String.IsNullOrEmpty(key))
				throw new ArgumentNullException("key");

			if (this.MessageShouldBeHandled == false)
			{
				if (Logger.IsDebugEnabled())
					Logger.Debug("SendProperty '{0}' ignored", key);
				return;
			}

			var vbr = new VBRenderAction(this.Component.Id.ToString()) { Action = "upd" };
			// es: CaptionProperty

			if (String.Equals(BaseComponent.CaptionProperty.Name, key))
			{
				var caption = (String)val ?? String.Empty;
				vbr.SetAttribute(key, caption);
			}
			else if (String.Equals(BaseComponent.ValidProperty.Name, key))
			{
				// Unboxing cast: val must be a Boolean, and null throws.
				var valid = (Boolean)val;
				vbr.SetAttribute("Error", !valid);
			}
			else if (String.Equals(BaseComponent.TooltipProperty.Name, key))
			{
				var tip = (String)val ?? String.Empty;
				vbr.SetAttribute(ControlProperties.Tooltip, tip);
			}
			else
			{
				vbr.SetAttribute(key, val);
			}

			var msg = this.CreateMessage();
			msg.AddPart("update_action", vbr);

			this.Broker.SendMessage(msg);

			// When Visible changes and the component is now visible, Valid and ValidationError are
			// sent again. The recursive calls use other keys, so the recursion goes only one level
			// deep.
			if (String.Equals(BaseComponent.VisibleProperty.Name, key))
			{
				if (this.Component.Visible)
				{
					this.SendProperty(BaseComponent.ValidProperty.Name, this.Component.Valid);
					this.SendProperty(BaseComponent.ValidationErrorProperty.Name, this.Component.ValidationError);
				}
			}
		}

		/// <summary>
		/// By default the component itself acts as its validation container.
		/// </summary>
		public virtual Guid ValidationContainerId { get { return this.Component.Id; } }

		public void SendSetFocus()
		{
			this.SendExecute("focus");
		}

		/// <summary>
		/// Builds a Suspend-type start request from client to service and needs a parent form. A
		/// pending form Operation has its id moved into the request as "opid" and is cleared on the
		/// form, which makes HandleOp skip its eop. A mismatch between caller id and form id is
		/// only logged.
		/// </summary>
		public void StartProgram(StartProgramInfo info)
		{
			if (info == null)
				throw new ArgumentNullException("info");

			var form = this.Component.TryGetForm(true);
			if (form == null)
				throw new ArgumentException("expected parent form not found");

			var msg = new ProteoMessage
			{
				Id = Guid.NewGuid(),
				Action = "proteo",
				ProgramType = ProteoProgramType.UI,
				MessageType = ProteoMessageType.Suspend,
				Direction = ProteoMessageDirection.Client_To_Service,
				ProteoToServiceCommand = ProteoToServiceCommands.StartRequest
			};

			var op = form.Operation;
			if (op != null)
			{
				var opId = op.OperationId;
				info.AddParam("opid", opId);
				form.Operation = null;
			}
			else if (Logger.IsWarnEnabled())
				Logger.Warn("Expected Form.Operation not found");

			var callerId = this.Component.GetCallerId();
			var formId = form.Id;
			if (!Object.Equals(callerId, formId))
			{
				if (Logger.IsWarnEnabled())
					Logger.Warn("CalledId <> FormId");
			}

			info.CallerId = callerId.ToString();

			// The payload is the JSON of info, so the opid and CallerId must be set before this
			// call.
			msg.AddPart("startRequestCommand", info.ToJSON());

			this.Broker.SendMessage(msg);
		}

		/// <summary>
		/// The part under DataKey must be a string. If the component does not accept the response,
		/// a warning is logged and InvalidOperationException is thrown.
		/// </summary>
		public void NotifyDataToCallerProgram(ProteoMessage msg)
		{
			if (msg == null)
				throw new ArgumentNullException("msg");

			var response = new ProgramInfoResponse((String)msg.Parts[DataKey]);
			if (this.Component.OnDataFromCalledProgramReceived(response))
				return;

			if (Logger.IsWarnEnabled())
				Logger.Warn("NotifyDataToCallerProgram for component '{0}' returned 'false'", this.Component.Id);
			throw new InvalidOperationException("CallerProgram refused to handle response");
		}
		#endregion

		#region helpers
		/// <summary>
		/// Writes the common creation attributes. Position and size are floored to integers. Flags
		/// are written only when they differ from the client default: Enabled and Visible only when
		/// false, ReadOnly and Required only when true, tooltip only when non-empty, Tabindex only
		/// when positive. Allowed chars and shortcut operations are added as well.
		/// </summary>
		protected virtual void AddDefaults(VBRenderAction action)
		{
			if (action == null)
				throw new ArgumentNullException("action");

			var pos = this.Component.LayoutInfo.Pos;
			action.SetAttribute("Left", Round(pos.X));
			action.SetAttribute("Top", Round(pos.Y));

			var size = this.Component.LayoutInfo.Size;
			action.SetAttribute("Width", Round(size.Width));
			action.SetAttribute("Height", Round(size.Height));

			this.AddAllowedChars(action);

			if (this.Component.Enabled == false)
				action.SetAttribute("Enabled", false);
			if (this.Component.Visible == false)
				action.SetAttribute("Visible", false);
			if (this.Component.ReadOnly == true)
				action.SetAttribute("ReadOnly", true);

			if (this.Component.Required)
				action.SetAttribute("Required", true);

			var tooltip = this.Component.Tooltip;
			if (String.IsNullOrEmpty(tooltip) == false)
				action.SetAttribute(ControlProperties.Tooltip, tooltip);

			var tab = this.Component.TabIndex;
			if (tab > 0)
				action.SetAttribute("Tabindex", tab);

			this.AddDefaultShortcutOperation(action);
		}

		/// <summary>
		/// Only ISupportsOperation components with at least one shortcut contribute. Shortcuts
		/// flagged IsShortcutInOperation become "KeyEvent.&lt;code&gt;.&lt;modifier&gt;" strings,
		/// and "ops" is set only when at least one exists.
		/// </summary>
		protected void AddDefaultShortcutOperation(VBRenderAction action)
		{
			if (action == null)
				throw new ArgumentNullException("action");

			var operationSupported = this.Component as ISupportsOperation;
			if (operationSupported == null || operationSupported.Shortcuts == null || operationSupported.Shortcuts.Any() == false)
				return;

			if (operationSupported.IsOperation)
				action.SetAttribute("IsOperation", true);

			var ops =
				operationSupported.Shortcuts
				.Where(c => c.IsShortcutInOperation)
				.Select(x => KeyEvents.GetKeyEvents(x.Key, x.Modifiers))
				.ToArray();

			if (ops.Any())
				action.SetAttribute("ops", ops);
		}

		protected void AddAllowedChars(VBRenderAction action)
		{
			var chars = this.AllowedChars;
			if (chars.Any())
				action.SetAttribute("allowedChars", chars);
		}

		protected virtual String Encode(Object obj)
		{
			return Helpers.Utils.HtmlEncode(obj);
		}

		protected virtual String Decode(Object obj)
		{
			return Helpers.Utils.HtmlDecode(obj);
		}

		/// <summary>
		/// Floors rather than rounds: 12.7 gives 12 and -0.5 gives -1.
		/// </summary>
		protected static Int32 Round(Double d)
		{
			return Convert.ToInt32(Math.Floor(d));
		}

		/// <summary>
		/// Items are cast to ISideBarItem, so each must implement it, and grouped by GroupName.
		/// currentItem carries across groups, so activeItem is a global index. For example, with
		/// groups of 2 and 3 items, activeItem 3 selects the second item of the second group, and
		/// only that group gets ActivePanel true.
		/// </summary>
		protected JArray CreateGroupedItems(IEnumerable<IItem> controls, Int32 activeItem)
		{
			if (controls == null)
				throw new ArgumentNullException("controls");
			JArray array = new JArray();

			var groups =
				controls
				.Cast<ISideBarItem>()
				.GroupBy(i => i.GroupName);

			Int32 currentItem = 0;
			foreach (var g in groups)
			{
				Boolean found;
				var jsonArray = this.CreateItems(g, activeItem, ref currentItem, out found);

				var jGroup = new JObject
				{	
					new JProperty("Caption", this.Encode(g.Key)),
					new JProperty("Visible", true),
					new JProperty("Items", jsonArray),
					new JProperty("ActivePanel", found)
				};

				array.Add(jGroup);
			}

			return array;
		}

		/// <summary>
		/// Status is 0 for the selected item and 1 for all others. found reports whether activeItem
		/// fell inside this batch, and currentItem advances by the number of items.
		/// </summary>
		protected JArray CreateItems(IEnumerable<IItem> items, Int32 activeItem, ref Int32 currentItem, out Boolean found)
		{
			var items2 = CreateItemsArray(items);

			found = false;
			foreach (JObject it in items2)
			{
				// The post-increment compares the current index before advancing it.
				Boolean sel = currentItem++ == activeItem;
				if (sel)
					found = true;
				it["Status"] = sel ? 0 : 1;
			}
			return items2;
		}

		/// <summary>
		/// Captions are HTML-encoded through Encode, which subclasses may override.
		/// </summary>
		protected JArray CreateItemsArray(IEnumerable<IItem> items)
		{
			if (items == null)
				throw new ArgumentNullException("items");
			JArray array = new JArray();
			foreach (IItem it in items)
			{
				JObject item = new JObject
				{
					new JProperty("Caption", this.Encode(it.Caption)),
					new JProperty("Visible", it.ItemVisible),
					new JProperty("Enabled", it.ItemEnabled)
				};

				array.Add(item);
			}
			return array;
		}
		#endregion

		#region layout helpers
		/// <summary>
		/// Layout updates are produced only for handled components whose LayoutInfo is marked
		/// Modified; both skip cases are logged.
		/// </summary>
		protected Boolean ShouldEvaluateCreateLayoutData()
		{
			if (this.MessageShouldBeHandled == false)
			{
				if (Logger.IsDebugEnabled())
					Logger.Debug("ComputeLayoutDataUpdates ignored: component not activated");
				return false;
			}

			if (this.Component.LayoutInfo.Modified)
				return true;

			if (Logger.IsWarnEnabled())
				Logger.Warn("ComputeLayoutDataUpdates ignored: layout data not modified");

			return false;
		}

		public IEnumerable<VBRenderAction> ComputeLayoutDataUpdates()
		{
			if (this.ShouldEvaluateCreateLayoutData() == false)
				return EmptyPartsArray;
			return this.InternalComputeLayoutDataUpdates();
		}

		/// <summary>
		/// Sends the same position, size and tab attributes as AddDefaults, packed into a single
		/// "upd" action.
		/// </summary>
		protected virtual IEnumerable<VBRenderAction> InternalComputeLayoutDataUpdates()
		{
			var vbr = new VBRenderAction(this.Component.Id.ToString()) { Action = "upd" };

			// UI layout update
			var pos = this.Component.LayoutInfo.Pos;
			vbr.SetAttribute("Left", Round(pos.X));
			vbr.SetAttribute("Top", Round(pos.Y));

			var size = this.Component.LayoutInfo.Size;
			vbr.SetAttribute("Width", Round(size.Width));
			vbr.SetAttribute("Height", Round(size.Height));

			var tab = this.Component.TabIndex;
			if (tab > 0)
				vbr.SetAttribute("Tabindex", tab);

			yield return vbr;
		}
		#endregion

		#region moved & hidden constants/methods
		/// <summary>
		/// Builds "KeyEvent.&lt;keycode&gt;.&lt;modifier&gt;" strings, the same format used for the
		/// "ops" attribute. The preset fields hard-code modifier 0.
		/// </summary>
		public static class KeyEvents
		{
			public static String GetKeyEvents(Key key)
			{
				return GetKeyEvents(key, ModifierKeys.None);
			}
			public static String GetKeyEvents(Key key, ModifierKeys modifier)
			{
				return String.Format("KeyEvent.{0}.{1}", key.KeyCode(), modifier.ToRvbModifier());
			}

			public static String Enter = String.Format("KeyEvent.{0}.0", Key.Return.KeyCode());
			public static String Tab = String.Format("KeyEvent.{0}.0", Key.Tab.KeyCode());
			public static String Left = String.Format("KeyEvent.{0}.0", Key.Left.KeyCode());
			public static String Down = String.Format("KeyEvent.{0}.0", Key.Down.KeyCode());
			public static String Right = String.Format("KeyEvent.{0}.0", Key.Right.KeyCode());
			public static String Up = String.Format("KeyEvent.{0}.0", Key.Up.KeyCode());
		}

		/// <summary>
		/// Type values that ReceiveEvent compares against vbr.Type.
		/// </summary>
		public static class BaseEvents
		{
			public const String KeyEvent = "KeyEvent";
			public const String GotFocus = "GotFocus";
			public const String Evt100 = "100";
		}

		public static class ClickEvents
		{
			public const String Click = "Click";
			public const String ClickLookup = "ClickLookup";
			public const String ButtonClick100 = "100.ButtonClick";
			public const String ClickMenu = "ClickMenu";
		}

		/// <summary>
		/// Attribute name used for the tooltip by both AddDefaults and SendProperty.
		/// </summary>
		public static class ControlProperties
		{
			public const String Tooltip = "tooltip";
		}

		#endregion
	}
}
