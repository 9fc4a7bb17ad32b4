/*
 * Runs a form-type program. It keeps a registry of UI components keyed by Guid and routes each
 * incoming form message to the controller of the component that message targets. A start request
 * builds the form through the abstract CreateForm, then registers and opens it. If the start info
 * carries an operation id, an end-of-operation notice follows. Close requests, external responses
 * and actions are matched to a registered component and passed to a controller, which the
 * subclass's locator creates on demand. Removal and disposal walk the component tree depth-first,
 * and removing a form also releases this program from its container.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using SolraDex.AlyCE.UI.Common.Components;
using SolraDex.AlyCE.UI.Common.Components.Controls;
using SolraDex.AlyCE.UI.Common.Components.Shortcuts;
using SolraDex.AlyCE.UI.Common.Controllers;
using SolraDex.AlyCE.UI.Common.Helpers;
using SolraDex.AlyCE.UI.Common.Main;
using SolraDex.AlyCE.UI.Common.Messages;
using SolraDex.AlyCE.UI.Common.Models;
using SolraDex.AlyCE.UI.Common.Services;
using SolraDex.AlyCE.UI.Shared.Messages;

namespace SolraDex.AlyCE.UI.Common.Programs
{
    /// <summary>
    /// As an IComponentEnumerable, the program lists every registered component id in one flat set,
    /// not only its top-level forms.
    /// </summary>
    public abstract class FormProgram : Program, IComponentHost, IComponentEnumerable
    {
        /// <summary>
        /// Holds every component a message can target, keyed by the Id it had when AddComponent
        /// ran. Lookups, CanProcess, removal, exception display and disposal all read this one map.
        /// </summary>
        private readonly Dictionary<Guid, BaseComponent> _componentInstances;
        private IControllerLocator _locator;

        private IControllerLocator Locator
        {
            // Created on first use by the subclass factory and then cached, so all
            // CreateController calls share one locator.
            get { return _locator ?? (_locator = CreateControllerLocator()); }
        }

        protected FormProgram(IProgramContainer container)
            : base(container)
        {
            _componentInstances = new Dictionary<Guid, BaseComponent>();
        }

        /// <summary>
        /// Called on the first CreateController call, and called again only if it returned null.
        /// </summary>
        protected abstract IControllerLocator CreateControllerLocator();

        /// <summary>
        /// Must return a new form whose Id is still Guid.Empty, or InternalCreateAndStartForm
        /// throws before calling Init.
        /// </summary>
        protected abstract BaseForm CreateForm(StartProcessInfo msg);

        protected override void EvaluateMessage(ProteoMessage msg)
        {
            if (msg == null)
            {
                throw new ArgumentNullException("msg");
            }
            if (msg.ProgramType != ProteoProgramType.Form)
            {
                throw new ArgumentOutOfRangeException(string.Format("expected ProteoProgramType.Form but was {0}", msg.ProgramType));
            }
            switch (msg.MessageType)
            {
                case ProteoMessageType.Request:
                    // A start request is fully handled in this block. The return inside try means
                    // control leaves once the finally block has run, so a start message never
                    // falls through to the close check below.
                    if (Utils.IsStartNewProgram(msg))
                    {
                        StartProcessInfo spi = ProcessProgram.GetStartProcessInfo(msg);
                        try
                        {
                            this.InternalCreateAndStartForm(msg, spi);
                            return;
                        }
                        finally
                        {
                            // The end-of-operation step runs even when creating the form threw.
                            // Its own failure is only logged as a warning, so it never replaces an
                            // exception from form creation and never fails a successful start.
                            try
                            {
                                this.InternalHandleEOP(msg, spi);
                            }
                            catch (Exception ex)
                            {
                                if (Logger.IsWarnEnabled())
                                {
                                    Logger.Warn("Exception thrown in 'InternalHandleEOP': ignored => {0}", ex.Message);
                                }
                            }
                        }
                    }
                    if (!Utils.IsCloseProgram(msg))
                    {
                        break;
                    }
                    // A close request must carry exactly one part: a UIAction whose Control holds
                    // the target component's Guid as text. Guid.Parse throws FormatException on
                    // any other text.
                    if (msg.Parts.Count != 1)
                    {
                        throw new ArgumentException("Il messaggio deve contenere una part", "msg");
                    }
                    UIAction closeAction = msg.Parts.First().Value as UIAction;
                    if (closeAction == null)
                    {
                        throw new ArgumentException("La part deve essere di tipo UIAction", "msg");
                    }
                    Guid key = Guid.Parse(closeAction.Control);
                    BaseComponent closeComponent;
                    if (!this.TryGetComponent(key, out closeComponent))
                    {
                        // An unknown component is only logged, so a close request for a component
                        // no longer registered is not an error.
                        Logger.Warn("action discarded: component '{0}' not found => action '{1}'", new object[] { closeAction.Control, closeAction });
                    }
                    else
                    {
                        this.CreateController(closeComponent).Receive(closeAction);
                    }
                    break;

                case ProteoMessageType.Response:
                    // Responses that do not come from an external program are ignored. For the
                    // others, the app id in the message names the form waiting for the reply.
                    if (Utils.IsResponseFromExternalProgram(msg))
                    {
                        Guid onModalGuid = Utils.GetAppId(msg);
                        BaseComponent responseComponent;
                        if (!this.TryGetComponent(onModalGuid, out responseComponent))
                        {
                            if (Logger.IsWarnEnabled())
                            {
                                Logger.Warn("response discarded: form '{0}' not found", new object[] { onModalGuid });
                            }
                        }
                        else
                        {
                            this.CreateController(responseComponent).NotifyDataToCallerProgram(msg);
                        }
                    }
                    break;

                case ProteoMessageType.Action:
                    // Each UIAction part goes to its own component's controller, in the order the
                    // parts enumerate, and parts of other types are skipped. The first action
                    // whose component is missing ends the method, so later parts are not
                    // delivered, although earlier ones already were.
                    using (IEnumerator<string> partKeys = msg.Parts.Keys.GetEnumerator())
                    {
                        while (partKeys.MoveNext())
                        {
                            UIAction action = msg.Parts[partKeys.Current] as UIAction;
                            if (action != null)
                            {
                                Guid componentId = Guid.Parse(action.Control);
                                BaseComponent component;
                                if (!this.TryGetComponent(componentId, out component))
                                {
                                    Logger.Warn("action discarded: component '{0}' not found => action '{1}'", new object[] { action.Control, action });
                                    return;
                                }
                                IBaseController ctrl = this.CreateController(component);
                                ctrl.Receive(action);
                            }
                        }
                        return;
                    }

                default:
                    {
                        // Any message type other than Request, Response or Action, such as
                        // AdpRequest, is rejected here.
                        string message = string.Format("FormProgram.On --> ProteoMessageType: {0} --> Questa opzione non è gestita.", msg.MessageType);
                        throw new ArgumentOutOfRangeException("msg", message);
                    }
            }
        }

        private void InternalCreateAndStartForm(ProteoMessage msg, StartProcessInfo spi)
        {
            if (msg == null)
            {
                throw new ArgumentNullException("msg");
            }
            if (spi == null)
            {
                throw new ArgumentNullException("spi");
            }
            BaseForm form = CreateForm(spi);
            if (form == null)
            {
                throw new ArgumentException("expected non-null form!");
            }
            // A form that arrives with its id already set is refused before Init is called.
            if (form.Id != Guid.Empty)
            {
                throw new ArgumentException("expected null id!");
            }
            // Init runs first, then the start-info values and CallerInfo are copied in, and Setup
            // runs only after all of them are set.
            form.Init(this);
            form.Modal = spi.Modal;
            form.AppCode = spi.AppCode;
            form.IdVoceTS = spi.IdVoceTS;
            form.NextLayout = spi.NextLayout;
            // The caller's id is preferred and the message's FormId is the fallback. When both are
            // null or empty, the start fails.
            string programId = msg.CallerId != null ? msg.CallerId : msg.FormId;
            if (string.IsNullOrEmpty(programId))
            {
                throw new ArgumentException("Expected programId not-null, but was null");
            }
            IDictionary<string, string> additionalData = spi.OptionalArgs;
            form.CallerInfo = new ExternalCallerInfo(programId, additionalData)
            {
                CorrelationId = msg.CorrelationId,
            };
            form.Setup();
            // The form is registered after Setup and before Open, so TryGetComponent can already
            // find it while it opens. AddComponent throws if its Id is already taken.
            AddComponent(form);
            form.Open();
        }

        /// <summary>
        /// gestisce l'EOP del prodotto chiamante se necessario
        /// </summary>
        /// <param name="msg"></param>
        /// <param name="spi"></param>
        private void InternalHandleEOP(ProteoMessage msg, StartProcessInfo spi)
        {
            if (msg == null)
            {
                throw new ArgumentNullException("msg");
            }
            if (spi == null)
            {
                throw new ArgumentNullException("spi");
            }

            string operationId = spi.OperationId;

            // NOTA: l'operation id di default è vuoto, la operation può essere presente se
            // esplicitamente forzata sullo StartProcess ricevuto.
            if (string.IsNullOrEmpty(operationId))
            {
                return;
            }

            Guid componentId;
            // Without a FormId in the message, the program's own Id is used. That matches only a
            // form registered under that same id.
            if (string.IsNullOrEmpty(msg.FormId))
            {
                Logger.Warn("FormId not found in incoming message");
                componentId = Id;
            }
            else
            {
                componentId = Guid.Parse(msg.FormId);
            }

            BaseComponent component;
            if (!TryGetComponent(componentId, out component))
            {
                if (Logger.IsErrorEnabled())
                {
                    Logger.Error("expected component with id '{0}' not found", Id);
                }
                // This throw is caught by EvaluateMessage and reported only as a warning.
                throw new ArgumentException("expected component not found", "msg");
            }

            IBaseController ctrl = this.CreateController(component);
            OperationInfo opInfo = new OperationInfo(operationId);
            ctrl.SendEop(opInfo);
        }

        public IBaseController CreateController(BaseComponent component)
        {
            // Nothing is cached here, so every call goes through the locator.
            return Locator.CreateController(component);
        }

        public IEnumerable<Guid> GetComponents()
        {
            // Returns a copy of the keys, so callers such as ClearAllChilds may remove entries
            // from the map while iterating the result.
            return _componentInstances.Keys.ToArray();
        }

        public void AddComponent(BaseComponent component)
        {
            if (component == null)
            {
                throw new ArgumentNullException("component");
            }
            Guid id = component.Id;
            // The component is stored first, then notified through ComponentAdded, then has its
            // shortcuts set up if it supports them. A duplicate Id throws without changing the
            // map.
            if (!_componentInstances.ContainsKey(id))
            {
                _componentInstances.Add(id, component);
                component.ComponentAdded();

                ICanInitializeShortcuts shortcutsInitializer = component as ICanInitializeShortcuts;
                if (shortcutsInitializer != null)
                {
                    shortcutsInitializer.InitializeShortcuts();
                }

                return;
            }

            throw new ArgumentException(string.Format("component with id {0} already added", id), "component");
        }

        public bool TryGetComponent(Guid id, out BaseComponent component)
        {
            bool result = _componentInstances.ContainsKey(id);
            // On a miss, the out value is null and the result is false.
            component = (result ? _componentInstances[id] : null);
            return result;
        }

        /// <summary>
        /// dispone tutte le risorse della componente e rilascia il container corrente in caso
        /// di component di tipo 'BaseForm'.
        /// </summary>
        /// <param name="container"></param>
        public void Remove(IContainerControl container)
        {
            if (container == null)
            {
                throw new ArgumentNullException("container");
            }
            // Children are cleared first and the container last. The container's id is removed
            // from the map after Dispose, using the Id read from the disposed object.
            this.ClearAllChilds(container);

            container.Dispose();
            _componentInstances.Remove(container.Id);

            // Only removing a BaseForm releases this program from the program container; any other
            // container just leaves the registry.
            if (container is BaseForm)
            {
                Container.Release(this);
            }
        }

        /// <summary>
        /// dispone tutte le risorse nell'albero dei campi
        /// </summary>
        private void ClearAllChilds(IComponentEnumerable enumerable)
        {
            if (enumerable == null)
            {
                return;
            }

            // Works depth-first: a child's own children are disposed before the child itself. Ids
            // that are not registered are logged and skipped.
            foreach (Guid id in enumerable.GetComponents())
            {
                BaseComponent component;
                if (!this.TryGetComponent(id, out component))
                {
                    Logger.Warn("component not found: {0}", id);
                    continue;
                }

                // A component that is not an IComponentEnumerable passes null here, which stops
                // the recursion at that component.
                ClearAllChilds(component as IComponentEnumerable);
                _componentInstances.Remove(id);
                component.Dispose();
            }
        }

        public override bool CanProcess(ProteoMessage msg)
        {
            if (msg == null)
            {
                throw new ArgumentNullException("msg");
            }
            if (msg.ProgramType != ProteoProgramType.Form)
            {
                throw new ArgumentOutOfRangeException(string.Format("expected ProteoProgramType.Form but was {0}", msg.ProgramType));
            }
            // The message belongs here when its app id equals the Id of any registered component,
            // for example an action aimed at an open form's Guid. With no components registered,
            // the result is false.
            Guid appId = Utils.GetAppId(msg);
            foreach (var id in _componentInstances.Keys)
            {
                BaseComponent component;
                if (this.TryGetComponent(id, out component) && appId == component.Id)
                {
                    return true;
                }
            }
            return false;
        }

        protected override void OnUnhandledException(Exception ex)
        {
            if (ex == null)
            {
                throw new ArgumentNullException("ex");
            }
            // The error is shown only while a component is registered under the program's own Id.
            // In either case, the base handler runs next.
            if (_componentInstances.ContainsKey(Id))
            {
                TryShowUnhandledExceptionMessage(ex);
            }
            base.OnUnhandledException(ex);
        }

        private void TryShowUnhandledExceptionMessage(Exception ex)
        {
            // Shows a critical message box, then a status-bar message, both with the exception
            // text. Any failure here is logged and swallowed, so OnUnhandledException still
            // reaches the base handler.
            try
            {
                TMSMessageBox messageBox = new TMSMessageBox
                {
                    Title = "Errore critico",
                    Message = ex.Message,
                    Flags = TMSMessageBox.Style.Critical,
                };
                messageBox.Init(this);
                ((IMessageController)CreateController(messageBox)).Show();

                TMSStatusBar statusBar = new TMSStatusBar
                {
                    Message = ex.Message,
                };
                statusBar.Init(this);
                ((IMessageController)CreateController(statusBar)).Show();
            }
            catch (Exception showException)
            {
                Logger.Error("TryShowUnhandledExceptionMessage failure...");
                Logger.Error(showException);
            }
        }

        protected override void DecorateWithAdditionalAttributes(ProteoMessage msg)
        {
            if (msg == null)
            {
                throw new ArgumentNullException("msg");
            }
            BaseComponent component;
            // Only a BaseForm registered under the program's Id and holding caller info can supply
            // a value. In every other case the message is left untouched.
            if (!TryGetComponent(Id, out component))
            {
                return;
            }
            BaseForm form = component as BaseForm;
            if (form == null)
            {
                return;
            }
            ICallerInfo caller = form.CallerInfo;
            if (caller == null)
            {
                return;
            }
            // An existing correlation id is kept; only an empty one is filled with the caller's
            // program id.
            if (string.IsNullOrEmpty(msg.CorrelationId))
            {
                msg.CorrelationId = caller.ProgramId;
            }
        }
        protected override void DisposeManagedResources()
        {
            base.DisposeManagedResources();
            // Base resources are released first. Then each registered BaseForm is disposed; other
            // components are not disposed by this method. The ContainsKey check skips ids that are
            // no longer in the map by the time the loop reaches them.
            Guid[] keys = new Guid[_componentInstances.Keys.Count];
            _componentInstances.Keys.CopyTo(keys, 0);

            foreach (Guid id in keys)
            {
                if (_componentInstances.ContainsKey(id))
                {
                    BaseComponent component = _componentInstances[id];
                    // NOTA: chiudi tutte le form !!
                    // NOTA: sto usando una copia delle keys
                    if (component is BaseForm)
                    {
                        component.Dispose();
                    }
                }
            }
        }
    }
}
