/*
 * A container control that keeps its child controls as ids registered with its host, lays itself
 * and its children out through a lazily obtained layout manager, and pushes its Enabled value down
 * to the children. CreateControls runs when the control is added as a component, and children
 * registered through AddControl are stored only by id. GetControls resolves each id through the
 * Host every time it is enumerated. Activate and DoLayout both lay out this control first and then
 * walk the children, and DoLayout recurses into child containers.
 */
namespace SolraDex.AlyCE.UI.Common.Components.Controls
{
    using System;
    using System.Collections.Generic;
    using System.Collections.ObjectModel;
    using System.Linq;
    using System.Windows;
    using System.Windows.Controls;
    using Binders.Configs;
    using Shortcuts;
    using SolraDex.AlyCE.UI.Common.Layouts;
    using UI.Common;

    /// <summary>
    /// The base container value control.
    /// </summary>
    public abstract class BaseContainerValueControl : BaseValueControl, IContainerControl
    {
        /// <summary>
        /// The _components.
        /// </summary>
        private readonly IList<Guid> _components = new List<Guid>();

        /// <summary>
        /// The _layout manager.
        /// </summary>
        private ILayoutManager _layoutManager;

        /// <summary>
        /// The disable handle enabling.
        /// </summary>
        protected string DisableHandleEnabling = "DisableHandleEnabling";

        /// <summary>
        /// Creates the controls.
        /// </summary>
        public abstract void CreateControls();

        /// <summary>
        /// Lays out the control and activates it together with its child controls.
        /// </summary>
        public override void Activate()
        {
            // Activation happens once; a second call returns before layout or children are
            // touched.
            if (this.IsActive)
            {
                return;
            }

            // Keep this order: layout runs before the base activation and before any child's
            // Activate.
            this.LayoutManager.DoLayout(this);
            base.Activate();

            foreach (var current in this.GetControls())
            {
                // Each child activates itself; a child that is itself a BaseContainerValueControl
                // lays itself out in its own Activate.
                current.Activate();
            }
        }

        /// <summary>
        /// Components the added.
        /// </summary>
        protected internal override void ComponentAdded()
        {
            base.ComponentAdded();
            // CreateControls runs only after the base handling completes; children added there
            // through AddControl use this.Host, so it must be available by then.
            this.CreateControls();
        }

        /// <summary>
        /// Called when [property changed].
        /// </summary>
        /// <param name="args">The args.</param>
        protected override void OnPropertyChanged(DependencyPropertyChangedEventArgs args)
        {
            // Only changes to properties other than Enabled reach the base handler; an Enabled
            // change is handled here alone and is never passed to base.
            if (args.Property != EnabledProperty)
            {
                base.OnPropertyChanged(args);
                return;
            }

            // A null new value leaves every child as it is.
            if (args.NewValue == null)
            {
                return;
            }

            // Convert.ToBoolean accepts a bool or a convertible value such as the string "True".
            var isEnabled = Convert.ToBoolean(args.NewValue);
            IEnumerable<BaseControl> controls = this.GetControls();
            // Any() enumerates once and the foreach below enumerates again, so every id is
            // resolved through the Host twice.
            if (controls == null || !controls.Any())
            {
                return;
            }

            foreach (BaseControl component in controls)
            {
                // A child whose Tag, converted to a string, equals DisableHandleEnabling ignoring
                // case (for example "disablehandleenabling") keeps its own Enabled value; every
                // other child takes the container's value.
                if (!string.Equals(Convert.ToString(component.Tag), this.DisableHandleEnabling, StringComparison.InvariantCultureIgnoreCase))
                {
                    component.Enabled = isEnabled;
                }
            }
        }

        #region IContainerControl members

        /// <summary>
        /// Adds the control.
        /// </summary>
        /// <param name="control">The control.</param>
        void IContainerControl.AddControl(BaseControl control)
        {
            if (control == null)
            {
                throw new ArgumentNullException("control");
            }

            // The child is initialized with this container's host before its id is recorded and
            // its Parent is set, and only then is it handed to Host.AddComponent.
            control.Init(this.Host);
            this._components.Add(control.Id);
            control.Parent = this.Id;

            this.Host.AddComponent(control);
        }

        /// <summary>
        /// Lays out the control and its child containers.
        /// </summary>
        public void DoLayout()
        {
            // Unlike Activate there is no IsActive check, so every call lays out again and then
            // recurses into each child that is itself a container.
            this.LayoutManager.DoLayout(this);

            foreach (IContainerControl container in this.GetControls().OfType<IContainerControl>())
            {
                container.DoLayout();
            }
        }
        #endregion

        /// <summary>
        /// Gets the controls.
        /// </summary>
        /// <returns></returns>
        public IEnumerable<BaseControl> GetControls()
        {
            // Ids are read through the explicit IComponentEnumerable implementation, which returns
            // a read-only view.
            var components = (IComponentEnumerable)this;

            foreach (Guid id in components.GetComponents())
            {
                BaseComponent component;
                // Ids the Host cannot resolve are skipped without error; a resolved component that
                // is not a BaseControl makes the cast throw.
                if (this.Host.TryGetComponent(id, out component))
                {
                    yield return (BaseControl)component;
                }
            }
        }

        #region IComponentEnumerable members

        IEnumerable<Guid> IComponentEnumerable.GetComponents()
        {
            // ReadOnlyCollection wraps the list without copying it, so ids added later through
            // AddControl appear in the same view.
            return new ReadOnlyCollection<Guid>(this._components);
        }
        #endregion

        /// <summary>
        /// Gets the layout manager.
        /// </summary>
        public ILayoutManager LayoutManager
        {
            get
            {
                if (this._layoutManager == null)
                {
                    // If GetLayoutManager returns null, nothing is cached and it is called again
                    // on the next read; each such read also returns a new NullLayoutManager.
                    this._layoutManager = this.GetLayoutManager();
                }

                return this._layoutManager ?? new NullLayoutManager();
            }
        }

        /// <summary>
        /// Gets the layout manager.
        /// </summary>
        /// <returns></returns>
        public virtual ILayoutManager GetLayoutManager()
        {
            // Subclasses override this to supply a real layout; the default leaves layout to a
            // NullLayoutManager.
            return new NullLayoutManager();
        }
    }
}
