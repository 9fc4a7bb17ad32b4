/*
 * Base for UI components that are WPF dependency objects whose state is forwarded through a host.
 * A component is first bound to an id and an IComponentHost by Init, then switched on by Activate.
 * Only while it is active do changes to its registered dependency properties reach the host, which
 * is asked for a controller that receives the property name and new value. Setters go through
 * TrySetValue, which drops writes to one-way-bound or unchanged properties. Context menus of
 * IWithContextMenu components follow their owner through Init, Activate, Deactivate and disposal.
 * Dispose runs once, unhooking GotFocus handlers and clearing bindings.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Data;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.Shared.Diagnostics;
using SolraDex.AlyCE.UI.Common.Binders.Rules;
using SolraDex.AlyCE.UI.Common.Components.Controls;
using SolraDex.AlyCE.UI.Common.Components.Controls.Panels;
using SolraDex.AlyCE.UI.Common.Helpers;
using SolraDex.AlyCE.UI.Common.Layouts;
using SolraDex.AlyCE.UI.Common.Messages;
using SolraDex.AlyCE.UI.Common.Programs;
using SolraDex.AlyCE.UI.Common.ViewModels;
using SolraDex.AlyCE.UI.Common.ViewModels.Forms.Edit;

namespace SolraDex.AlyCE.UI.Common.Components
{
    /// <summary>
    /// Elemento di base dell'interfaccia grafica
    /// </summary>
    public abstract class BaseComponent : DependencyObject, IDisposable
    {
        #region readonly fields
        /// <summary>
        /// Logger shared by every instance for trace, debug and warning output.
        /// </summary>
        protected static readonly ILogManager Logger = FrameworkServices.Logger;

        /// <summary>
        /// Each property below is registered with the static OnPropertyChanged callback, so a
        /// change made while the component is active is forwarded to the host. Defaults are true
        /// for Enabled, Visible and Valid, false for ReadOnly, and empty strings for the text
        /// properties. The metadata is plain PropertyMetadata, which TrySetValue treats as not
        /// binding two-way by default.
        /// </summary>
        public static readonly DependencyProperty EnabledProperty = DependencyProperty.Register(
            "Enabled", typeof(bool), typeof(BaseComponent), new PropertyMetadata(true, OnPropertyChanged));

        public static readonly DependencyProperty VisibleProperty = DependencyProperty.Register(
            "Visible", typeof(bool), typeof(BaseComponent), new PropertyMetadata(true, OnPropertyChanged));

        public static readonly DependencyProperty ReadOnlyProperty = DependencyProperty.Register(
            "ReadOnly", typeof(bool), typeof(BaseComponent), new PropertyMetadata(false, OnPropertyChanged));

        public static readonly DependencyProperty ValidProperty = DependencyProperty.Register(
            "Valid", typeof(bool), typeof(BaseComponent), new PropertyMetadata(true, OnPropertyChanged));

        public static readonly DependencyProperty ValidationErrorProperty = DependencyProperty.Register(
            "ValidationError", typeof(string), typeof(BaseComponent), new PropertyMetadata(string.Empty, OnPropertyChanged));

        public static readonly DependencyProperty CaptionProperty = DependencyProperty.Register(
            "Caption", typeof(string), typeof(BaseComponent), new PropertyMetadata(string.Empty, OnPropertyChanged));

        public static readonly DependencyProperty TooltipProperty = DependencyProperty.Register(
            "Tooltip", typeof(string), typeof(BaseComponent), new PropertyMetadata(string.Empty, OnPropertyChanged));
        #endregion

        #region protected fields
        /// <summary>
        /// Assigned by Init and used to look up parents, create controllers and send messages, so
        /// members that use it expect Init to have run.
        /// </summary>
        protected internal IComponentHost Host;
        #endregion

        #region public static fields
        /// <summary>
        /// Token sequence used for shortcuts recognition
        /// </summary>
        public const string ShortcutIdentifier = "&";
        #endregion

        #region public properties
        /// <summary>
        /// Assigned by Init and never Guid.Empty afterwards, because Init rejects that value.
        /// </summary>
        public Guid Id { get; private set; }
        /// <summary>
        /// Id of the enclosing component, resolved through Host.TryGetComponent when AbsolutePos
        /// walks up the tree.
        /// </summary>
        internal Guid Parent { get; set; }

        /// <summary>
        /// Replaced with a new Guid on every call to Init.
        /// </summary>
        [Obsolete("il concetto di complex va superato, o comunque gestito sul client", false)]
        public Guid ComplexId { get; private set; }
        #endregion

        #region public methods
        /// <summary>
        /// Both arguments are checked before any state is touched, so a failed call leaves the
        /// component unchanged. Guid.Empty is rejected with ArgumentNullException, the same
        /// exception as a null host. Example: Init(Guid.Empty, host) throws and Id keeps its
        /// previous value.
        /// </summary>
        public virtual void Init(Guid id, IComponentHost host)
        {
            if (id == Guid.Empty)
            {
                throw new ArgumentNullException("id");
            }

            if (host == null)
            {
                throw new ArgumentNullException("host");
            }

            this.Id = id;
            this.ComplexId = Guid.NewGuid();
            this.Host = host;

            // The context menu gets the owner's id and host and records the owner as its Parent.
            var contextMenuHolder = this as Controls.IWithContextMenu;
            if (contextMenuHolder != null && contextMenuHolder.ContextMenu != null)
            {
                contextMenuHolder.ContextMenu.Init(id, host);
                contextMenuHolder.ContextMenu.Parent = id;
            }
        }
        #endregion

        #region activation
        #region private fields
        /// <summary>
        /// Changed only by Activate and Deactivate; false until the first Activate.
        /// </summary>
        bool _activated;
        #endregion

        #region public properties
        public bool IsActive
        {
            get { return _activated; }
        }
        #endregion

        #region public methods
        /// <summary>
        /// Calling this again while active returns at once, so the context menu is activated only
        /// once.
        /// </summary>
        public virtual void Activate()
        {
            if (IsActive)
            {
                return;
            }

            _activated = true;

            var contextMenuHolder = this as Controls.IWithContextMenu;
            if (contextMenuHolder != null && contextMenuHolder.ContextMenu != null)
            {
                contextMenuHolder.ContextMenu.Activate();
            }
        }

        /// <summary>
        /// Does nothing if the component is not active; otherwise the context menu is deactivated
        /// once, together with its owner.
        /// </summary>
        public virtual void Deactivate()
        {
            if (!IsActive)
            {
                return;
            }

            _activated = false;

            var contextMenuHolder = this as Controls.IWithContextMenu;
            if (contextMenuHolder != null && contextMenuHolder.ContextMenu != null)
            {
                contextMenuHolder.ContextMenu.Deactivate();
            }
        }
        #endregion

        #region property changed
        /// <summary>
        /// When true, a property change on an inactive component stops before the base call. A
        /// derived type can return false to let such changes through with a warning instead.
        /// </summary>
        protected virtual bool SkipPropertyChangedActivatedIsFalse
        {
            get { return true; }
        }

        /// <summary>
        /// DependencyObject.OnPropertyChanged is where WPF invokes the metadata
        /// PropertyChangedCallback. Returning early here therefore stops the static
        /// OnPropertyChanged below, and any callback of a derived class, from running while the
        /// component is inactive. The new value itself is already stored.
        /// </summary>
        protected override void OnPropertyChanged(DependencyPropertyChangedEventArgs args)
        {
            if (!IsActive)
            {
                if (SkipPropertyChangedActivatedIsFalse)
                {
                    return;
                }

                if (Logger.IsWarnEnabled()) Logger.Warn("OnPropertyChanged triggered for inactive control '{0}'... TODO: FIX!!!", this.GetType().Name);
            }

            base.OnPropertyChanged(args);
        }

        /// <summary>
        /// Callback shared by all the registered properties. It checks IsActive again because a
        /// derived class may turn off the skip in the instance override. On each change it asks the
        /// host for a controller and sends the property name with its new value; for example,
        /// setting Visible to false sends ("Visible", false).
        /// </summary>
        protected static void OnPropertyChanged(DependencyObject sender, DependencyPropertyChangedEventArgs args)
        {
            if (sender == null)
            {
                throw new ArgumentNullException("sender");
            }

            // A sender that is not a BaseComponent throws InvalidCastException here.
            var control = (BaseComponent) sender;
            if (!control.IsActive)
            {
                if (Logger.IsDebugEnabled()) Logger.Debug("static 'OnPropertyChanged' called, but control '{0}' not active", control.Id);
                return;
            }
            control.Host.CreateController(control).SendProperty(args.Property.Name, args.NewValue);
        }
        #endregion

        /// <summary>
        /// Central setter for the wrapped properties. A OneWay binding, or a Default-mode binding
        /// whose metadata is not FrameworkPropertyMetadata or does not bind two-way by default,
        /// means the bound source owns the value. In that case the write is dropped with a warning
        /// instead of replacing the binding. Example: with Caption bound in Default mode, setting
        /// Caption does nothing, because its metadata is plain PropertyMetadata.
        /// </summary>
        protected virtual void TrySetValue(DependencyProperty dp, object value, bool avoidEqualityCheck = false)
        {
            var binding = BindingOperations.GetBinding(this, dp);
            var metadata = dp.GetMetadata(this) as FrameworkPropertyMetadata;
            if ((binding != null) && ((binding.Mode == BindingMode.OneWay) ||
                ((binding.Mode == BindingMode.Default) && (metadata == null || !metadata.BindsTwoWayByDefault))))
            {
                if (Logger.IsWarnEnabled()) Logger.Warn("'SetValue' called for DependencyProperty '{0}' with 'BindingMode.OneWay'", dp.Name);
                return;
            }

            // Skipping the comparison forces SetValue even when the stored value is equal.
            if (avoidEqualityCheck)
            {
                if (Logger.IsTraceEnabled()) Logger.Trace("'{0}' equality check ignored", dp.Name);
                SetValue(dp, value);
                return;
            }

            // The static object.Equals compares boxed values by value, so setting Enabled to true
            // when it is already true leaves the property untouched and no change callback
            // follows.
            if (Equals(GetValue(dp), value))
            {
                if (Logger.IsTraceEnabled()) Logger.Trace("'{0}' update ignored: oldval == newval", dp.Name);
            }
            else this.SetValue(dp, value);
        }
        #endregion

        #region enabling, visibility, readonly, valid
        #region public properties
        public bool Enabled
        {
            get { return (bool) GetValue(EnabledProperty); }
            set { TrySetValue(EnabledProperty, value); }
        }

        public bool Visible
        {
            get { return (bool) GetValue(VisibleProperty); }
            set { TrySetValue(VisibleProperty, value); }
        }

        public bool ReadOnly
        {
            get { return (bool) GetValue(ReadOnlyProperty); }
            set { TrySetValue(ReadOnlyProperty, value); }
        }

        /// <summary>
        /// Setting true also clears ValidationError, so a component that becomes valid drops its
        /// old message; setting false keeps whatever message is present. The logging and the
        /// clearing read Valid back, so they reflect the stored value even when TrySetValue dropped
        /// the write.
        /// </summary>
        public bool Valid
        {
            get { return (bool) GetValue(ValidProperty); }
            set
            {
                // [TSWIN-15179]: state reset moved here
                TrySetValue(ValidProperty, value);
                if ((!Valid) && Logger.IsDebugEnabled()) Logger.Debug("Valid='False', control '{0}' type: {1} EPP: {2}", Id, GetType().Name, EntityPropertyPath);

                if (Valid)
                {
                    ValidationError = string.Empty;
                }
            }
        }

        public string ValidationError
        {
            get { return (string) GetValue(ValidationErrorProperty); }
            set
            {
                TrySetValue(ValidationErrorProperty, value);
                if ((!string.IsNullOrEmpty(ValidationError)) && Logger.IsDebugEnabled()) Logger.Debug("ValidationError='{0}', control '{1}'  type: {2} EPP: {3}", this.ValidationError, this.Id, this.GetType().Name, this.EntityPropertyPath);
            }
        }
        #endregion

        #region public methods
        /// <summary>
        /// A non-empty ConfigError takes precedence over rule validation: it marks the component
        /// invalid and becomes the message without calling the Validator. Otherwise Valid takes the
        /// Validator result; when that result is true, the Valid setter has already cleared
        /// ValidationError. When it is false, ValidationError takes the first error's ErrorContent,
        /// which must be a string or the cast throws.
        /// </summary>
        public virtual void Validate()
        {
            if (!string.IsNullOrEmpty(ConfigError))
            {
                Valid = false;
                ValidationError = ConfigError;
                return;
            }

            IList<ValidationError> errors;
            Valid = Validator.IsValid(this, out errors);
            if (Valid)
            {
                return;
            }

            // Only the first error is shown; later errors in the list are not reported.
            var firstError = errors.First();
            var firstErrorMessage = (string)firstError.ErrorContent;
            
            ValidationError = firstErrorMessage;
        }
        #endregion
        #endregion

        #region caption, tooltip, layout
        #region public properties
        public string Caption
        {
            get { return (string)GetValue(CaptionProperty); }
            set { TrySetValue(CaptionProperty, value); }
        }

        public string Tooltip
        {
            get { return (string) GetValue(TooltipProperty); }
            set { TrySetValue(TooltipProperty, value); }
        }

        /// <summary>
        /// Never null: assigning null stores a new NullLayoutInfo, so callers can read
        /// LayoutInfo.Pos without a check.
        /// </summary>
        private ILayoutInfo _layoutInfo = new NullLayoutInfo();
        public ILayoutInfo LayoutInfo
        {
            get { return _layoutInfo; }
            set { _layoutInfo = value ?? new NullLayoutInfo(); }
        }

        /// <summary>
        /// Gets the component coordinates with respect to the origin of the managed <see cref="ComponentScreen"/>.
        /// </summary>
        /// <value>
        /// The origin of the managed <see cref="ComponentScreen"/> is at the top left corner of the screen.
        /// </value>
        public Point AbsolutePos
        {
            get
            {
                // Starts from the component's own position, which is summed with its containers'
                // positions below.
                var points = new List<Point> { LayoutInfo.Pos };
                BaseComponent current = this;
                // Walks up through Parent ids until the lookup gives no parent. Only ancestors
                // that are BaseContainerControl add their position; other ancestors are passed
                // through. Each step uses the current component's own Host for the lookup.
                do
                {
                    BaseComponent parent;
                    if (current.Host.TryGetComponent(current.Parent, out parent))
                    {
                        var container = parent as BaseContainerControl;
                        if (container != null)
                        {
                            Point temp = container.LayoutInfo.Pos;
                            points.Add(temp);
                        }
                    }
                    // current becomes null when TryGetComponent yields no component, and that ends
                    // the loop.
                    current = parent;
                } while (current != null);

                // Sums all collected offsets. Example: a component at (10, 5) inside a container
                // at (100, 40), itself inside a container at (0, 20), gives (110, 65).
                var tempPoint = new Point();
                foreach (Point point in points)
                {
                    tempPoint.X += point.X;
                    tempPoint.Y += point.Y;
                }
                return tempPoint;
            }
        }
        #endregion
        #endregion

        #region internal methods
        /// <summary>
        /// Hook with an empty body, for derived classes to override.
        /// </summary>
        protected internal virtual void ComponentAdded()
        {
        }
        #endregion

        #region internal properties
        internal bool Required { get; set; }
        /// <summary>
        /// When non-empty, Validate reports this text instead of running the Validator.
        /// </summary>
        internal string ConfigError { get; set; }
        #endregion

        #region public properties
        /// <summary> Riga info per la barra di stato. </summary>
        public string InfoLine { get; set; }

        /// <summary> Assegna il TabIndex ai controlli. </summary>
        public int TabIndex { get; set; }

        /// <summary>
        /// Included in the Valid and ValidationError debug logs to identify the component's bound
        /// entity property.
        /// </summary>
        public string EntityPropertyPath { get; set; }
        #endregion

        #region GotFocus handling
        /// <summary> Evento lanciato quando il controllo riceve il focus. </summary>
        public event EventHandler<EventArgs> GotFocus;

        /// <summary> Implementa la logica descritta in <see cref="BaseComponent.GotFocus"/>. </summary>
        internal void OnGotFocus()
        {
            // A component whose form cannot be found through TryGetForm(true) cannot take focus:
            // the call throws ArgumentException before any status text is set or any handler runs.
            var form = TryGetForm(true);
            if (form == null)
            {
                throw new ArgumentException(string.Format("Expected not-null form for component '{0}'", Id));
            }

            // This line is executed in order to delete previous infoline message settled by changing of focus.
            // In future releases we may decide to keep infoline message even when no focused component has 
            // an associated infoline message (Ref. TSWIN-15396).
            var info = InfoLine ?? string.Empty;

            form.ShowStatusBar(info);

            // Copying the delegate to a local means a handler removed between the check and the
            // call cannot lead to invoking null.
            var handler = GotFocus;
            if (handler != null)
            {
                handler(this, EventArgs.Empty);
            }
        }
        #endregion

        #region ProgramInfo response
        /// <summary>
        /// Virtual hook that returns false unless a derived class overrides it.
        /// </summary>
        public virtual bool OnDataFromCalledProgramReceived(ProgramInfoResponse response)
        {
            return false;
        }
        #endregion

        #region helper methods
        /// <summary>
        /// Delegates to the UI helper, passing this component.
        /// </summary>
        public BaseForm TryGetForm(bool onlyIfActiveComponent = true)
        {
            return Common.Helpers.UI.TryGetForm(this, onlyIfActiveComponent);
        }

        public BaseViewModel TryGetViewModel()
        {
            return Common.Helpers.UI.TryGetViewModel(this);
        }
        #endregion

        #region object overrides
        /// <summary>
        /// Compares by Id only. This overload is protected and does not override object.Equals, so
        /// collections and the == operator still use reference equality.
        /// </summary>
        protected bool Equals(BaseComponent other)
        {
            return Id.Equals(other.Id);
        }

        /// <summary>
        /// Dirty tracking applies only to components that are enabled, not read-only and visible.
        /// </summary>
        internal bool IsDirtyCheckEnabled
        {
            get { return Enabled && !ReadOnly && Visible; }
        }

        public override string ToString()
        {
            return string.Format("Component: {0}, Id: {1}", GetType().Name, Id);
        }
        #endregion

        #region IDisposable Members
        #region private fields
        private bool _disposing;
        private bool _disposed;
        #endregion

        /// <summary>
        /// Disposes the managed and unmanaged parts, then suppresses finalization.
        /// </summary>
        public void Dispose()
        {
            InternalDispose(true);
            GC.SuppressFinalize(this);
        }

        /// <summary>
        /// _disposing blocks re-entrant calls made from inside a dispose step. _disposed is set
        /// only after both steps complete, so if one of them throws it stays false and a later
        /// Dispose runs them again. The finally block always clears _disposing.
        /// </summary>
        private void InternalDispose(bool disposing)
        {
            if (_disposed)
            {
                return;
            }

            if (_disposing)
            {
                return;
            }

            try
            {
                _disposing = true;
                if (disposing)
                {
                    DisposeManagedResources();
                }
                DisposeUnmanagedResources();
                _disposed = true;
            }
            finally
            {
                _disposing = false;
            }
        }

        /// <summary>
        /// Removes every GotFocus subscriber one by one from the invocation list. It then clears
        /// the bindings on Enabled, Visible, Valid, ValidationError and Caption, and disposes the
        /// context menu.
        /// </summary>
        protected virtual void DisposeManagedResources()
        {
            if (GotFocus != null)
            {
                foreach (EventHandler<EventArgs> handler in GotFocus.GetInvocationList())
                {
                    GotFocus -= handler;
                }
            }

            BindingOperations.ClearBinding(this, EnabledProperty);
            BindingOperations.ClearBinding(this, VisibleProperty);
            BindingOperations.ClearBinding(this, ValidProperty);
            BindingOperations.ClearBinding(this, ValidationErrorProperty);
            BindingOperations.ClearBinding(this, CaptionProperty);

            var contextMenuHolder = this as Controls.IWithContextMenu;
            if (contextMenuHolder != null && contextMenuHolder.ContextMenu != null)
            {
                contextMenuHolder.ContextMenu.Dispose();
            }
        }

        protected virtual void DisposeUnmanagedResources()
        {
        }
        #endregion
    }
}
