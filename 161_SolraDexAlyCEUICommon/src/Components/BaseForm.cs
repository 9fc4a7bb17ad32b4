/*
 * Provides an abstract base for forms run by a component host. It adds an optional toolbar, opens
 * and closes the form through the host's form controller, and routes outgoing messages, message
 * boxes, focus, dirty state and overlay panels. Open runs PreOpen, sizes the toolbar, activates
 * the form, opens the controller and then runs PostOpen, which shows message boxes queued while
 * the form was inactive. While a context from MessageContext is open, SendMessage buffers
 * messages, and disposing that context sends them. StartProgram stores a one-shot callback that
 * OnDataFromCalledProgramReceived invokes; without one, the reply is offered to forms in nested
 * form containers.
 */
namespace SolraDex.AlyCE.UI.Common.Components {
    using System;
    using System.Windows;
    using System.Linq;
    using System.Collections.Generic;
    using System.ComponentModel;
    using System.Windows.Controls;
    using SolraDex.AlyCE.UI.Common.Services;
    using SolraDex.AlyCE.UI.Common.Binders;
    using SolraDex.AlyCE.UI.Common.Helpers;
    using SolraDex.AlyCE.UI.Common.Messages;
    using SolraDex.AlyCE.UI.Common.Programs;
    using SolraDex.AlyCE.UI.Common.Controllers;
    using SolraDex.AlyCE.UI.Common.Models;
    using SolraDex.AlyCE.UI.Common.Layouts;
    using SolraDex.AlyCE.UI.Common.Components.Controls;
    using SolraDex.AlyCE.UI.Shared.Messages;
    using SolraDex.AlyCE.Protocol;
    using SolraDex.AlyCE.Shared.Contracts;

    /// <summary>
    /// Subclasses supply ComponentName and FormName, which CreateLayout uses to look up the stored
    /// layout, and Setup. IsOperation is fixed to true.
    /// </summary>
    public abstract class BaseForm : BaseContainerControl, IForm, IWithBinderService, IUIService, IViewModelService, IFocusService, IMessageContextService, IStartProgramService, IDirtyService, IMessageBroker, ISupportsOperation, ICanHandleOverlayPanel {
        /// <summary>
        /// Holds the arguments of a ShowMessageBox call made while the form was inactive, so that
        /// ShowDeferredStuff can replay it once the form opens.
        /// </summary>
        private class DeferredMessageBoxMessage {
            internal string Title { get; private set; }
            internal string Message { get; private set; }
            internal TMSMessageBox.Style Flags { get; private set; }
            internal Action<TMSMessageBox.Result> Callback { get; private set; }

            public DeferredMessageBoxMessage(string title, string message, TMSMessageBox.Style flags, Action<TMSMessageBox.Result> callback) {
                Title = title;
                Message = message;
                Flags = flags;
                Callback = callback;
            }

            public override string ToString() { return string.Format("Message: {0}", Message); }
        }

        /// <summary>
        /// Message context handed out by MessageContext. While it is the form's _context,
        /// SendMessage adds to it instead of sending. Dispose must run, both to release the
        /// buffered messages and to clear _context; until then, later SendMessage calls keep
        /// buffering.
        /// </summary>
        private class FormMessageContext : IMessageContext {
            private readonly BaseForm _form;
            private readonly IList<ProteoMessage> _collectedMessages = new List<ProteoMessage>();

            internal FormMessageContext(BaseForm form) {
                if (form == null) {
                    throw new ArgumentNullException("form");
                }
                _form = form;
            }

            public void Add(ProteoMessage msg) {
                if (msg == null) {
                    throw new ArgumentNullException("msg");
                }
                _collectedMessages.Add(msg);
            }

            /// <summary>
            /// Requeries the binder's command state before sending. It then clears the form's
            /// context so that later messages go straight to the host again.
            /// </summary>
            public void Dispose() {
                var bindable = _form.GetBindable();
                if (bindable != null) {
                    bindable.RequerySuggested();
                }
                SendCollectedMessages();
                _form._context = null;
            }

            private void SendCollectedMessages() {
                var collected = _collectedMessages;
                if (collected.Count == 0) {
                    return;
                }

                // Each collected message is sent on its own unless it is the same as the form's
                // controller message. Otherwise every part of it is copied into
                // that controller message under a key made unique by a running counter. For
                // example, two messages that both carry "value" become "value__0" and "value__1".
                // The merged controller message goes out last, when at least one was merged.
                IMessageBroker broker = _form.Host;
                int i = 0;
                bool merged = false;
                var message = _form.Host.CreateController(_form).CreateMessage();
                foreach (var msg in collected) {
                    if (!Utils.AreSame(message, msg)) {
                        broker.SendMessage(msg);
                        continue;
                    }
                    merged = true;
                    var parts = msg.Parts;
                    foreach (var key in parts.Keys) {
                        // The counter runs across all merged messages, not per message, so every
                        // key gets a different suffix. For example, keys "a" and "b" from one
                        // message become "a__0" and "b__1".
                        string newKey = string.Format("{0}__{1}", key, i++);
                        message.AddPart(newKey, parts[key]);
                    }
                }
                if (merged) {
                    broker.SendMessage(message);
                }
            }
        }

        /// <summary>
        /// Returned by MessageContext when a context is already open. Add and Dispose do nothing
        /// here, and SendMessage still writes to the outer context, so only the outer context's
        /// disposal sends the messages.
        /// </summary>
        private class NullContext : IMessageContext {
            public void Add(ProteoMessage msg) {
            }

            public void Dispose() {
            }
        }
        
        private TMSToolbarForm _toolbar;
        private string _appCode;
        private int _idVoceTS;
        /// <summary>
        /// Non-null only while a FormMessageContext is open. MessageContext sets it, and that
        /// context's Dispose clears it.
        /// </summary>
        private IMessageContext _context;
        /// <summary>
        /// Created lazily by ShowMessageBox while the form is inactive. ShowDeferredStuff empties
        /// it and sets it back to null.
        /// </summary>
        private IList<DeferredMessageBoxMessage> _deferredMessageBoxMessages;
        /// <summary>
        /// The message box and the status bar are created on first use and then reused for every
        /// later call.
        /// </summary>
        private TMSMessageBox _messageBox;
        private TMSStatusBar _statusBar;

        protected abstract string ComponentName { get; }
        protected abstract string FormName { get; }

        public abstract void Setup();

        public bool IsOperation { get { return true; } }

        /// <summary>
        /// Overlay panels currently shown. ShowOverlayPanel refuses duplicates and HideOverlayPanel
        /// removes panels by index.
        /// </summary>
        private IList<IOverlayPanel> panels = new List<IOverlayPanel>();

        /// <summary>
        /// Defaults to an 800x600 absolute layout with the toolbar on. If ToolbarEnabled is false
        /// when Init runs, no toolbar is created.
        /// </summary>
        protected BaseForm(){
            LayoutInfo = new AbsoluteLayoutInfo(new Size(800, 600));
            this.LayoutManager = new AbsoluteLayoutManager();
            this.ToolbarEnabled = true;
        }

        public System.ComponentModel.INotifyPropertyChanged DataContext { get; set; }

        public IBinder Binder { get; protected set; }

        public IBindable GetBindable(){
            return Binder;
        }

        protected SolraDex.AlyCE.Protocol.FormLayout CreateLayout(){
            var biz = new SolraDex.AlyCE.LayoutManager.FormLayoutBiz();
            return biz.FindByComponentNameFormName(ComponentName, FormName, true);
        }

        /// <summary>
        /// Reuses the host's own Id as this form's id and configures WPF logging after
        /// initialization.
        /// </summary>
        protected internal override void Init(IComponentHost host){
            if (host == null) {
                throw new ArgumentNullException("host");
            }
            Init(host.Id, host);
            UI.ConfigWPFLogging();
        }

        public override void Init(Guid id, IComponentHost host){
            base.Init(id, host);

            if (!ToolbarEnabled) {
                return;
            }
            // The toolbar goes through base.AddControl, so it skips the 25-unit downward shift
            // that this class's AddControl applies to other children.
            _toolbar = new TMSToolbarForm(ToolbarConfiguration.Stampa | ToolbarConfiguration.Hypermedia | ToolbarConfiguration.Office);
            base.AddControl(_toolbar);
        }

        /// <summary>
        /// With the toolbar on, each child whose layout info is settable is moved 25 units down to
        /// leave room for it. For example, a control at (10, 40) ends at (10, 65). Layout info that
        /// is not ILayoutInfoSet keeps its position.
        /// </summary>
        public override void AddControl(BaseControl control){
            if (ToolbarEnabled) {
                var l = control.LayoutInfo as ILayoutInfoSet;
                if (l != null) {
                    l.Pos = new Point(control.LayoutInfo.Pos.X, control.LayoutInfo.Pos.Y + 25);
                }
            }
            base.AddControl(control);
        }

        /// <summary>
        /// Does nothing when the toolbar is disabled, because _toolbar is then never created.
        /// </summary>
        public void AddAdditionalToolbarButton(string image, string execute, string canExecute){
            if (!ToolbarEnabled) {
                return;
            }

            _toolbar.AddButton(image, execute, canExecute);
        }

        /// <summary>
        /// A Parent equal to Guid.Empty marks a top-level form. Open and Close only activate and
        /// deactivate top-level forms.
        /// </summary>
        public bool IsContainedInFormContainer{
            get { return !Equals(Guid.Empty, this.Parent); }
        }

        protected internal bool ToolbarEnabled { get; set; }

        public virtual bool PreOpen() {
            return true;
        }
        
        /// <summary>
        /// Grows the form by the toolbar's 25 units, so 800x600 becomes 800x625, and binds the
        /// toolbar to the current Binder. Without NextLayout, the toolbar sits at the origin at
        /// full form width. With NextLayout, the form switches to a stack layout manager and the
        /// toolbar takes a 25-unit stack slot.
        /// </summary>
        private void HandleToolbar(){
            if (!ToolbarEnabled) {
                return;
            }

            int toolbarHeight = 25;
            ((ILayoutInfoSet) this.LayoutInfo).Size = new Size(this.LayoutInfo.Size.Width, this.LayoutInfo.Size.Height + toolbarHeight);
            _toolbar.Initialize(Binder);

            if (!NextLayout) {
                _toolbar.LayoutInfo = new AbsoluteLayoutInfo(new Point(), new Size(this.LayoutInfo.Size.Width, toolbarHeight));
                return;
            } 
            
            var layoutManager = new FormStackLayoutManager();
            this.LayoutManager = layoutManager;
           
            _toolbar.LayoutInfo = new StackLayoutInfo(toolbarHeight);
        } 

        /// <summary>
        /// Returns false with no side effects when PreOpen refuses. The toolbar is sized before the
        /// controller opens. PostOpen runs last, after activation, because replaying deferred
        /// message boxes needs an active form.
        /// </summary>
        public bool Open() {
            if (!PreOpen()) {
                return false;
            }

            this.HandleToolbar();

            if(!this.IsContainedInFormContainer){
                this.Activate();
            }

            var ctrl = (IFormController) this.Host.CreateController(this);
            ctrl.Open();
            ctrl.HideLoader();

            this.PostOpen();

            return true;
        }

        public virtual void PostOpen() {
            this.ShowDeferredStuff();
        }

        /// <summary>
        /// Replays queued boxes in the order they were queued, through the private overload, which
        /// requires the form to be active. It then drops the list, so later inactive calls start a
        /// fresh queue.
        /// </summary>
        private void ShowDeferredStuff(){
            if (_deferredMessageBoxMessages == null) {
                return;
            }

            foreach (var deferred in _deferredMessageBoxMessages) {
                this.ShowMessageBox(deferred);
            }
            _deferredMessageBoxMessages.Clear();
            _deferredMessageBoxMessages = null;
        }

        public virtual bool PreClose() {
            return true;
        }

        public void CloseForm() {
            this.Close();
        }

        /// <summary>
        /// A false from PreClose leaves the form open. Data goes back to the caller program before
        /// the controller closes, and PostClose runs before the form is removed from the host.
        /// </summary>
        public bool Close() {
            if (!PreClose()) {
                return false;
            }

            this.SendDataToCallerProgram();

            var ctrl = (IFormController) Host.CreateController(this);
            ctrl.Close();
            if(!this.IsContainedInFormContainer){
                Deactivate();
            }
            this.PostClose();

            Host.Remove(this);

            return true;
        }

        /// <summary>
        /// Only forms that have a CallerInfo answer a caller program.
        /// </summary>
        private void SendDataToCallerProgram(){
            if (CallerInfo == null) {
                return;
            }

            var ctrl = (IFormController) Host.CreateController(this);
            ctrl.SendDataToCallerProgram();
        }

        public virtual void PostClose() {
        }

        protected internal bool Modal { get; set; }

        protected internal bool Resizable { get; set; }

        protected internal bool Borderless { get; set; }

        protected internal StartupPosition? StartPosition { get; set; }

        /// <summary>
        /// Null is stored and returned as an empty string.
        /// </summary>
        public string AppCode{
            get{ return _appCode ?? string.Empty; }
            set { _appCode = value ?? string.Empty; }
        }

        public int IdVoceTS { get { return _idVoceTS; } set { _idVoceTS = value; } }

        public bool NextLayout { get; internal set; }

        public enum WindowType
        {
            Standard,
            MessageBox,
            InputBox,
            Popup
        }

        public enum BorderStyle
        {
            None,
            FixedSingle,
            Sizable,
            FixedDouble,
            FixedToolWindow,
            SizableToolWindow
        }

        public enum StartupPosition
        {
            TopLeft,
            CenterOwner,
            CenterScreen,
            MousePosition,
            StartOS
        }

        public ICallerInfo CallerInfo{ get; internal set; }

        private ExternalCallerInfoResponse CallerInfoResponse { get; set; }

        /// <summary>
        /// While the form is inactive or has no client-side representation, messages are dropped
        /// with a debug log. Inside an open message context they are buffered; otherwise they go to
        /// the host.
        /// </summary>
        public void SendMessage(ProteoMessage msg) {
            if (msg == null) {
                throw new ArgumentNullException("msg");
            }

            if (!IsActive || !((IWithClientRepresentation)this).ExistsOnClient) {
                if (Logger.IsDebugEnabled()) {
                    Logger.Debug("SendMessage: message discarded => inactive form");
                }
                return;
            }

            if (_context != null) {
                _context.Add(msg);
                return;
            }

            this.Host.SendMessage(msg);
        }

        bool IMessageContextService.HasMessageContext() {
            return _context != null;
        }

        /// <summary>
        /// Only the first caller gets the buffering context. While it is open, further calls get a
        /// NullContext, so messages stay buffered until that first context is disposed.
        /// </summary>
        public override IMessageContext MessageContext() {
            if (_context == null) {
                _context = new FormMessageContext(this);
                return _context;
            }
            return new NullContext();
        }

        /// <summary>
        /// Does nothing for an empty key, a missing binder, an unknown component or an inactive
        /// component. Otherwise it asks that component's controller to send a focus request.
        /// </summary>
        public void TrySetFocus(string key) {
            if (string.IsNullOrEmpty(key)) {
                return;
            }

            var bindable = GetBindable();
            if (bindable == null) {
                return;
            }

            var comp = bindable.GetComponent(key);
            if (comp == null) {
                return;
            }

            if (!comp.IsActive) {
                return;
            }

            Host.CreateController(comp).SendSetFocus();
        }

        /// <summary>
        /// Empty keys, unknown components and components that are not BaseValueControl all count as
        /// not dirty.
        /// </summary>
        bool IDirtyService.IsDirty(string key) {
            if (string.IsNullOrEmpty(key)) {
                return false;
            }

            var c = GetBindable().GetComponent(key) as BaseValueControl;
            if (c == null) {
                return false;
            }
            return c.IsDirty();
        }

        /// <summary>
        /// Empty keys and components that are not BaseValueControl are ignored.
        /// </summary>
        void IDirtyService.MarkAsDirty(string key) {
            if (string.IsNullOrEmpty(key)) {
                return;
            }

            var c = GetBindable().GetComponent(key) as BaseValueControl;
            if (c == null) {
                return;
            }
            c.SetDirty();
        }

        /// <summary>
        /// Filters the controls that UI.AllControls yields for this form down to value controls
        /// that currently report dirty.
        /// </summary>
        IEnumerable<BaseValueControl> IDirtyService.GetComponentsInDirtyState() {
            return UI.AllControls(this).OfType<BaseValueControl>().Where(c => c.IsDirty());
        }

        public ISessionDataProvider GetSessionDataProvider() {
            return this;
        }

        private void ShowMessageBox(DeferredMessageBoxMessage deferred) {
            if (deferred == null) {
                throw new ArgumentNullException("deferred");
            }
            if (!this.IsActive) {
                throw new InvalidOperationException("deferred 'ShowMessageBox' called, but for not yet active");
            }
            this.ShowMessageBox(deferred.Title, deferred.Message, deferred.Flags, deferred.Callback);
        }

        /// <summary>
        /// An empty title or message throws, and a missing callback becomes a no-op. While the form
        /// is inactive the call is queued and shown after Open. Otherwise the single shared message
        /// box is reconfigured and shown, so each call replaces the previous title, text, flags and
        /// callback.
        /// </summary>
        public void ShowMessageBox(string title, string message, TMSMessageBox.Style flags = TMSMessageBox.Style.OKOnly, Action<TMSMessageBox.Result> callback = null) {
            if (string.IsNullOrEmpty(title)) {
                throw new ArgumentNullException("title");
            }
            if (string.IsNullOrEmpty(message)) {
                throw new ArgumentNullException("message");
            }
            if (callback == null) {
                callback = (e) => { };
            }

            if (!this.IsActive) {
                _deferredMessageBoxMessages = _deferredMessageBoxMessages ?? new List<DeferredMessageBoxMessage>();
                _deferredMessageBoxMessages.Add(new DeferredMessageBoxMessage(title, message, flags, callback));
                if (Logger.IsDebugEnabled()) {
                    Logger.Debug("Queued deferred MessageBox message '{0}'", message);
                }
                return;
            }

            if (_messageBox == null) {
                _messageBox = new TMSMessageBox();
                this.AddControls(_messageBox);
            }

            _messageBox.Title = title;
            _messageBox.Message = message;
            _messageBox.Flags = flags;
            _messageBox.Callback = callback;
            _messageBox.Show();
        }

        /// <summary>
        /// Ignored while the form is inactive. An unchanged message returns before Show, so the UI
        /// is not updated again.
        /// </summary>
        public void ShowStatusBar(string message) {
            if (!IsActive) {
                return;
            }

            if (_statusBar == null) {
                _statusBar = new TMSStatusBar();
                this.AddControls(_statusBar);
            }

            if (Equals(message, _statusBar.Message)) {
                // update UI only if text has changed
                return;
            }

            _statusBar.Message = message;
            _statusBar.Show();
        }

        /// <summary>
        /// Centers a 300x50 bar in the form and clamps negative offsets to 0. For example, an
        /// 800x600 form gives (250, 275) and a 200x40 form gives (0, 0). Each call adds a new bar,
        /// which the caller uses as the progress handle.
        /// </summary>
        public IProgressReport ShowProgressBar(bool indeterminate = false) {
            var size = this.LayoutInfo.Size;
            var s = new Size(300, 50);
            double xDiff = (size.Width - s.Width) / 2;
            double yDiff = (size.Height - s.Height) / 2;
            var pos = new Point(Math.Max(0, xDiff), Math.Max(0, yDiff));

            var bar = new TMSProgressBar {
                Indeterminate = indeterminate,
                LayoutInfo = new AbsoluteLayoutInfo(pos, s)
            };
            this.AddControls(bar);
            bar.Show();
            return bar;
        }

        internal OperationInfo Operation { get; set; }

        /// <summary>
        /// Stores the callback, or a no-op if none is given, as the single pending response. A
        /// second StartProgram before the reply arrives replaces the first callback.
        /// </summary>
        public void StartProgram(StartProgramInfo info, ExternalCallerInfoResponse callback = null) {
            if (info == null) {
                throw new ArgumentNullException("info");
            }

            if (callback == null) {
                callback = (o) => { };
            }

            this.CallerInfoResponse = callback;
            var ctrl = Host.CreateController(this);
            ctrl.StartProgram(info);
        }

        /// <summary>
        /// Formats the code with the invariant culture, so the id text does not depend on the
        /// current culture's decimal separator. A null code leaves IDMedia null.
        /// </summary>
        public void StartHypermedia(decimal? codiceHypermedia, ExternalCallerInfoResponse response = null) {
            string idMedia = null;
            if (codiceHypermedia.HasValue) {
                idMedia = codiceHypermedia.Value.ToString(System.Globalization.CultureInfo.InvariantCulture);
            }
            var info = new BoHypermediaInfo {
                IDMedia = idMedia
            };
            info.StartAction(this, response);
        }

        /// <summary>
        /// The base handler gets the response first. Next comes the pending StartProgram callback,
        /// which is invoked once and then cleared. Without a callback, each form held by a nested
        /// form container is tried in turn, and the first that handles the response wins; the
        /// result is false if none does.
        /// </summary>
        public override bool OnDataFromCalledProgramReceived(ProgramInfoResponse response) {

            if (base.OnDataFromCalledProgramReceived(response)) {
                return true;
            }

            if (CallerInfoResponse == null) {
                if (Logger.IsInfoEnabled()) {
                    Logger.Info("OnDataFromCalledProgramReceived: 'CallerInfoResponse' null");
                }

                // registered form?
                var allForm = UI.AllControls(this)
                    .OfType<IFormContainer>()
                    .Where(c => c.Form != null)
                    .Select(c => c.Form);

                foreach (var f in allForm) {
                    if (Logger.IsDebugEnabled()) {
                        Logger.Debug("OnDataFromCalledProgramReceived: searching handler in form '{0}...'", f.Id);
                    }
                    if (f.OnDataFromCalledProgramReceived(response)) {
                        if (Logger.IsInfoEnabled()) {
                            Logger.Info("OnDataFromCalledProgramReceived: handled by form '{0}'", f.Id);
                        }
                        return true;
                    }
                }
                if (Logger.IsWarnEnabled()) {
                    Logger.Warn("OnDataFromCalledProgramReceived: no handler found");
                }
                return false;
            }

            if (this.CallerInfoResponse != null) {
                this.CallerInfoResponse(response);
            }
            this.CallerInfoResponse = null;
            return true;
        }

        /// <summary>
        /// Disposes DataContext when it is disposable, then the binder, and drops the references to
        /// the lazily created controls.
        /// </summary>
        protected override void DisposeManagedResources(){
            base.DisposeManagedResources();

            _messageBox = null;
            _statusBar = null;
            _toolbar = null;

            var d = DataContext as IDisposable;
           
            if(d != null){
                d.Dispose();
            }
            DataContext = null;

            if (Binder != null) {
                Binder.Dispose();
            }
            Binder = null;
        }

        /// <summary>
        /// Overlay panels are sized against the form's current layout size.
        /// </summary>
        Size ICanHandleOverlayPanel.Size { get { return LayoutInfo.Size; } }

        /// <summary>
        /// A panel that is already shown, or that is not a BaseContainerControl, is ignored with a
        /// warning. An accepted panel is recorded, added through AddControl (so it is shifted below
        /// the toolbar when the toolbar is enabled) and materialized.
        /// </summary>
        public void ShowOverlayPanel(IOverlayPanel panel) {
            if (panel == null) {
                throw new ArgumentNullException("panel");
            }
            if (panels.Contains(panel)) {
                if (Logger.IsWarnEnabled()) {
                    Logger.Warn("Already visible panel '{0}'", panel);
                }
                return;
            }

            var resizable = panel as BaseContainerControl;
            if (resizable == null) {
                if (Logger.IsWarnEnabled()) {
                    Logger.Warn("IOverlayPanel '{0}' must be a {1}", panel, typeof(BaseContainerControl));
                }
                return;
            }

            panels.Add(panel);
            this.AddControl(resizable);
            resizable.Materialize();
        }

        /// <summary>
        /// Panels not shown here, and panels whose HideMode is Auto, are left alone with a warning.
        /// Otherwise the panel is dematerialized and removed from the list.
        /// </summary>
        public void HideOverlayPanel(IOverlayPanel panel) {
            if (panel == null) {
                throw new ArgumentNullException("panel");
            }

            var index = panels.IndexOf(panel);
            if (index < 0) {
                if (Logger.IsWarnEnabled()) {
                    Logger.Warn("Panel '{0}' does not exist in list", panel);
                }
                return;
            }

            if (panel.HideMode == HideMode.Auto) {
                if (Logger.IsWarnEnabled()) {
                    Logger.Warn("Can't handle panel '{0}' because HideMode is '{1}'", panel, panel.HideMode.ToString());
                }
                return;
            }

            ((panels[index] as ICanHandleMaterialization)).Dematerialize();
            panels.RemoveAt(index);
        }
    }
}
