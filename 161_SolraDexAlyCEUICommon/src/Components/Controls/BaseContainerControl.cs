namespace SolraDex.AlyCE.UI.Common.Components.Controls
{
    using System;
    using System.Collections.Generic;
    using System.Collections.ObjectModel;
    using System.Linq;
    using System.Windows;
    using Controllers.Panels;
    using Layouts;

    /// <summary>
    /// A control that holds other controls: it registers them with its host, lays them out with
    /// its layout manager and activates them with itself. It can also host a whole form
    /// (<see cref="IFormContainer.Form"/>), whose controls then live inside this container.
    /// </summary>
    public abstract class BaseContainerControl : BaseControl, IContainerControl, IFormContainer, ICanHandleMaterialization
    {
        private readonly IList<Guid> _components = new List<Guid>();
        private ILayoutManager _layoutManager = new AbsoluteLayoutManager();
        private BaseForm _form;

        /// <summary>
        /// Child controls that carry this tag keep their own Enabled state when the container's
        /// Enabled changes.
        /// </summary>
        protected string DisableHandleEnabling = "DisableHandleEnabling";

        /// <summary>
        /// Absolute layout unless set; null is replaced with a <see cref="NullLayoutManager"/>.
        /// </summary>
        public ILayoutManager LayoutManager
        {
            get { return _layoutManager; }
            set { _layoutManager = value ?? new NullLayoutManager(); }
        }

        #region children

        /// <summary>
        /// The child gets this container's host and a new id, this container as parent, and is
        /// then registered with the host.
        /// </summary>
        public virtual void AddControl(BaseControl control)
        {
            if (control == null)
            {
                throw new ArgumentNullException("control");
            }

            control.Init(Host);
            _components.Add(control.Id);
            control.Parent = Id;

            Host.AddComponent(control);
        }

        public void AddControls(params BaseControl[] controls)
        {
            if (controls == null)
            {
                throw new ArgumentNullException("controls");
            }

            foreach (var control in controls)
            {
                AddControl(control);
            }
        }

        /// <summary>
        /// The children the host still knows, in the order they were added; ids the host no longer
        /// resolves are skipped.
        /// </summary>
        public virtual IEnumerable<BaseControl> GetControls()
        {
            foreach (var id in _components.ToList())
            {
                BaseComponent component;
                if (Host.TryGetComponent(id, out component))
                {
                    yield return (BaseControl)component;
                }
            }
        }

        /// <summary>
        /// Records a control that the host placed in this container for this form (a form shown
        /// in a form container), so the form enumerates it among its own controls.
        /// </summary>
        internal void AddComponentReference(Guid id)
        {
            if (!_components.Contains(id))
            {
                _components.Add(id);
            }
        }

        IEnumerable<Guid> IComponentEnumerable.GetComponents()
        {
            return new ReadOnlyCollection<Guid>(_components);
        }

        /// <summary>
        /// Lays out this container, then every child container.
        /// </summary>
        public void DoLayout()
        {
            LayoutManager.DoLayout(this);

            foreach (IContainerControl container in GetControls().OfType<IContainerControl>())
            {
                container.DoLayout();
            }
        }

        /// <summary>
        /// Lays out the children, then activates this container, its children and a hosted form.
        /// </summary>
        public override void Activate()
        {
            if (IsActive)
            {
                return;
            }

            LayoutManager.DoLayout(this);
            base.Activate();

            foreach (var control in GetControls())
            {
                control.Activate();
            }

            if (_form != null)
            {
                _form.Activate();
            }
        }

        public override void Deactivate()
        {
            if (!IsActive)
            {
                return;
            }

            foreach (var control in GetControls())
            {
                control.Deactivate();
            }

            if (_form != null)
            {
                _form.Deactivate();
            }

            base.Deactivate();
        }

        /// <summary>
        /// A change of Enabled is passed on to every child, except those tagged with
        /// <see cref="DisableHandleEnabling"/>.
        /// </summary>
        protected override void OnPropertyChanged(DependencyPropertyChangedEventArgs args)
        {
            base.OnPropertyChanged(args);

            if (args.Property != EnabledProperty || args.NewValue == null || Host == null)
            {
                return;
            }

            var isEnabled = Convert.ToBoolean(args.NewValue);
            foreach (var control in GetControls())
            {
                if (!string.Equals(Convert.ToString(control.Tag), DisableHandleEnabling, StringComparison.InvariantCultureIgnoreCase))
                {
                    control.Enabled = isEnabled;
                }
            }
        }

        #endregion

        #region materialization

        /// <summary>
        /// Shows a container added after the form was opened: it is activated (laid out with its
        /// children) and its controller sends it to the client.
        /// </summary>
        public void Materialize()
        {
            if (!IsActive)
            {
                Activate();
            }

            ((IContainerController)Host.CreateController(this)).Materialize();
        }

        /// <summary>
        /// Removes the container from the client, deactivates it and drops it and its children
        /// from the host.
        /// </summary>
        public void Dematerialize()
        {
            ((IContainerController)Host.CreateController(this)).Dematerialize();
            Deactivate();
            Host.Remove(this);
        }

        #endregion

        #region form container

        /// <summary>
        /// A form shown inside this container. It is set up and opened when the container joins
        /// its host, with a host that places the form's controls in this container.
        /// </summary>
        public BaseForm Form
        {
            get { return _form; }
            set { _form = value; }
        }

        /// <summary>
        /// Called when the hosted form closes and has data for its caller.
        /// </summary>
        public Action SendDataToCallerProgram { get; set; }

        protected internal override void ComponentAdded()
        {
            base.ComponentAdded();

            if (_form == null)
            {
                return;
            }

            _form.Init(new ComponentHostWrapper(this));
            _form.Parent = Id;
            _form.Setup();
            _form.Open();
        }

        #endregion

        protected override void DisposeManagedResources()
        {
            if (_form != null)
            {
                _form.Dispose();
                _form = null;
            }

            base.DisposeManagedResources();
        }
    }
}
