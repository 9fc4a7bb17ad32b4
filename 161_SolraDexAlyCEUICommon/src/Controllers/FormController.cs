/*
 * Turns a form component into a client window and relays the window's lifecycle and input.
 * CreateContainerAddParts builds the "add" message for the window, Open sends it, and Close sends
 * the matching "del" request, with HideLoader removing the client overlay in between. Keyboard
 * handling reaches into nested forms, which are the forms held by the BaseItem children of each
 * BaseActiveItemContainer placed directly on this form. Their form-scoped shortcut keys are added
 * to AllowedChars, and key events are replayed against the nested form whose item is active.
 * SendDataToCallerProgram returns the view model's result to the program that opened the form,
 * keyed by the caller's correlation data.
 */
namespace SolraDex.AlyCE.UI.Common.Controllers
{
    using System;
    using System.Collections.Generic;
    using System.Linq;
    using SolraDex.AlyCE.UI.Common.Components;
    using SolraDex.AlyCE.UI.Common.Components.Controls;
    using SolraDex.AlyCE.UI.Common.Components.Controls.Panels;
    using SolraDex.AlyCE.UI.Common.Components.Shortcuts;
    using SolraDex.AlyCE.UI.Common.Messages;
    using SolraDex.AlyCE.UI.Common.Programs;
    using SolraDex.AlyCE.UI.Common.ViewModels;
    using SolraDex.AlyCE.UI.Shared.Messages;


    public class FormController : Panels.BaseContainerController, IFormController
    {
        public FormController(BaseComponent component, IComponentHost host) : base(component, host)
        {
        }

        /// <summary>
        /// Yields exactly one action, the window descriptor, which the container base class
        /// combines with the parts for its children.
        /// </summary>
        protected override IEnumerable<VBRenderAction> CreateContainerAddParts()
        {
            var action = new VBRenderAction(Component.Id.ToString())
            {
                Action = "add",
                Type = "window"
            };
            AddDefaults(action);

            var form = (BaseForm) Component;
            action.SetAttribute("isAlyce", true);
            action.SetAttribute("Caption", Encode(form.Caption));
            action.SetAttribute("Modal", form.Modal);

            // Borderless is applied after Resizable, so a form that sets both ends up with
            // BorderStyle 0.
            if (form.Resizable)
            {
                action.SetAttribute("BorderStyle", 2);
            }

            if (form.Borderless)
            {
                action.SetAttribute("BorderStyle", 0);
            }

            action.SetAttribute("ClientArea", true);

            var startUpPosition = form.CallerInfo;
            BaseForm.StartupPosition startUpPosition2;
            // The start position is chosen in priority order: an explicit StartPosition wins, then
            // CenterOwner when the form was opened by a caller with a correlation id, otherwise
            // TopLeft.
            if (form.StartPosition.HasValue)
            {
                startUpPosition2 = form.StartPosition.Value;
            }
            else if (startUpPosition != null && !string.IsNullOrEmpty(startUpPosition.CorrelationId))
            {
                startUpPosition2 = BaseForm.StartupPosition.CenterOwner;
            }
            else
            {
                startUpPosition2 = BaseForm.StartupPosition.TopLeft;
            }

            action.SetAttribute("StartUpPosition", (int) startUpPosition2);

            var nextLayout = form.NextLayout;
            // A NextLayout form starts maximized, and CanMaximize is set to the opposite value so
            // the user cannot toggle it.
            if (nextLayout)
            {
                action.SetAttribute("StartMaximized", true);
            }

            action.SetAttribute("CanMaximize", !nextLayout);
            action.SetAttribute("WindowType", 0);
            action.SetAttribute("AppCode", form.AppCode);

            yield return action;
        }

        public void Open()
        {
            // Uses the inherited CreateAddParts, which includes this controller's container parts.
            var enumerable = CreateAddParts();
            SendParts(enumerable);
        }


        public void HideLoader()
        {
            // Sent as an event to the service with the keyboard device command, carrying an
            // overlay action with Overlay false for this form's id.
            var triPartite = new ProteoMessage
            {
                MessageType = ProteoMessageType.TriPartite,
                Direction = ProteoMessageDirection.Event,
                ProgramType = ProteoProgramType.Service,
                ProteoToDeviceCommand = ProteoToDeviceCommands.Keyboard
            };

            var message = new VBROverlayAction(Component.Id.ToString())
            {
                Overlay = false
            };

            triPartite.AddPart("hide_overlay", message);
            base.Broker.SendMessage(triPartite);
        }


        protected override void ReceiveEvent(VBRenderAction vbr)
        {
            // The base class handles the event first; only a type exactly equal to "Close"
            // (ordinal, case-sensitive) then closes the form component.
            base.ReceiveEvent(vbr);

            if (string.Equals(vbr.Type, "Close"))
            {
                ((IForm) Component).Close();
            }
        }


        protected override bool CanHandleShortcuts
        {
            get { return true; }
        }

        private IEnumerable<IEnumerable<int>> CollectAllAllowedCharsForNestedForms()
        {
            // Only containers that are direct children of this form are searched. Each BaseItem is
            // cast to IFormContainer, so an item without that interface throws
            // InvalidCastException. Items with no form are skipped.
            var container = ((BaseForm) Component).GetControls();
            var enumerable = container.OfType<BaseActiveItemContainer>();

            foreach (var baseActiveItemContainer in enumerable)
            {
                var enumerable2 = baseActiveItemContainer.GetControls().OfType<BaseItem>();

                foreach (var baseItem in enumerable2)
                {
                    var form = ((IFormContainer) baseItem).Form;

                    if (form != null)
                    {
                        var shortcuts = form.Shortcuts;
                        // Only shortcuts scoped to their own form are offered. Each yielded
                        // sequence holds the key codes of one nested form.
                        var tmp = shortcuts.Where(sc => sc.Visibility == BaseShortcut.Scope.Form);

                        yield return tmp.Select(s => Helpers.UI.KeyCode(s.Key));
                    }
                }
            }
        }

        protected override int[] AllowedChars
        {
            get
            {
                // Merges the base allowed codes with every nested form's codes and removes
                // duplicates. For example, base {13, 27} plus nested {27, 112} gives {13, 27,
                // 112}.
                var list = new List<int>(base.AllowedChars);
                var collectAllAllowedCharsForNestedForms = CollectAllAllowedCharsForNestedForms();
                var enumerable = collectAllAllowedCharsForNestedForms.SelectMany(i => i);
                list.AddRange(enumerable);

                var enumerable2 = list.Distinct();
                return enumerable2.ToArray();
            }
        }

        /// <summary>
        /// Returns the form of the item whose position among a container's BaseItem children equals
        /// that container's ActiveItem. The first container with a match decides, and that item's
        /// form may itself be null. If no container has a match, the method returns null.
        /// </summary>
        private BaseForm GetActiveNestedForm()
        {
            var container = ((BaseForm) Component).GetControls();
            var enumerable = container.OfType<BaseActiveItemContainer>();

            foreach (var baseActiveItemContainer in enumerable)
            {
                var activeItem = baseActiveItemContainer.ActiveItem;
                var enumerable2 = baseActiveItemContainer.GetControls().OfType<BaseItem>();
                var num = 0;

                foreach (var baseItem in enumerable2)
                {
                    // The counter is zero-based, so ActiveItem 1 selects the second BaseItem.
                    if (num++ == activeItem)
                    {
                        return ((IFormContainer) baseItem).Form;
                    }
                }
            }

            return null;
        }

        protected override void HandleKeyEvent(int keyCode, int shiftCode, char? @char)
        {
            // The form's own shortcuts are handled by the base class before the active nested form
            // gets the same key.
            base.HandleKeyEvent(keyCode, shiftCode, @char);

            var activeNestedForm = GetActiveNestedForm();
            if (activeNestedForm == null)
            {
                return;
            }

            var shortcuts = activeNestedForm.Shortcuts;

            // Every shortcut of the nested form is tried, whatever its Visibility, and the loop
            // keeps going after one succeeds.
            foreach (var baseShortcut in shortcuts)
            {
                var flag = TryExec(baseShortcut, keyCode, shiftCode);
                if (flag && Logger.IsDebugEnabled())
                {
                    Logger.Debug("Shortcut '{0}' executed in nested form '{1}'", baseShortcut, activeNestedForm);
                }
            }
        }

        public void Close()
        {
            // Unlike HideLoader, this is a screen request to the service, asking it to delete the
            // window with this component's id.
            var triPartite = new ProteoMessage
            {
                MessageType = ProteoMessageType.TriPartite,
                Direction = ProteoMessageDirection.Request,
                ProgramType = ProteoProgramType.Service,
                ProteoToServiceCommand = ProteoToServiceCommands.Screen
            };

            var message = new VBRenderAction(Component.Id.ToString())
            {
                Action = "del"
            };

            triPartite.AddPart("close_action", message);
            base.Broker.SendMessage(triPartite);
        }

        public void SendDataToCallerProgram()
        {
            var baseForm = (BaseForm) Component;
            var callerInfo = baseForm.CallerInfo;
            // Nothing is sent unless the form was opened by a caller carrying a correlation id.
            if (callerInfo == null || string.IsNullOrEmpty(callerInfo.CorrelationId))
            {
                return;
            }

            var viewModel = baseForm.DataContext as BaseViewModel;
            object o = null;

            // Without a BaseViewModel data context, the callback still goes out, carrying a null
            // payload.
            if (viewModel != null)
            {
                o = viewModel.InternalTakeDataForCallerProgram();
            }

            var aokGo = new ProteoMessage
            {
                Id = Guid.NewGuid(),
                Action = "proteo",
                ProgramType = ProteoProgramType.Service,
                MessageType = ProteoMessageType.Async,
                Direction = ProteoMessageDirection.Request,
                ProteoToServiceCommand = ProteoToServiceCommands.RunTimeCallBack
            };

            Guid guid;
            var programCode = callerInfo.ProgramId;

            // A caller whose ProgramId parses as a Guid gets its own correlation id echoed back,
            // plus CallerId. Any other ProgramId is itself used as the correlation id.
            if (Guid.TryParse(programCode, out guid))
            {
                if (Logger.IsInfoEnabled())
                {
                    Logger.Info("Sending response to external program '{1}': {0} NEXT", o, programCode);
                }

                aokGo.CorrelationId = callerInfo.CorrelationId;
                aokGo.CallerId = callerInfo.ProgramId;
            }
            else
            {
                if (Logger.IsInfoEnabled())
                {
                    Logger.Info("Sending response to external program '{1}': {0} LEGACY", o, programCode);
                }

                aokGo.CorrelationId = programCode;
            }

            aokGo.AddPart(DataKey, o);
            Broker.SendMessage(aokGo);
        }
    }
}
