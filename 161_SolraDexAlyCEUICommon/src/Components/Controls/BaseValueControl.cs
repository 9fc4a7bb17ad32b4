using System;
using System.Windows;
using SolraDex.AlyCE.UI.Common.Models;

namespace SolraDex.AlyCE.UI.Common.Components.Controls
{
    /// <summary>
    /// A control that edits one value (<see cref="Value"/>, bound to the view model). A value the
    /// validation rules reject marks it dirty: the control then holds a value its source has not
    /// taken, until it becomes valid again.
    /// </summary>
    public abstract class BaseValueControl : BaseBoundedControl, ISupportsOperation, ISupportsMarkAsDirty, ISupportsValidationPath, IHasFilterInfo
    {
        public static readonly DependencyProperty ValueProperty = DependencyProperty.Register(
            "Value", typeof(object), typeof(BaseValueControl), new PropertyMetadata(null, OnPropertyChanged));

        private bool _dirty;

        public object Value
        {
            get { return GetValue(ValueProperty); }
            set { TrySetValue(ValueProperty, value); }
        }

        /// <summary>
        /// An operation control: the client waits for the server to finish the change before it
        /// lets the user go on.
        /// </summary>
        public bool IsOperation { get; set; }

        /// <summary>
        /// The view model property whose error info validates this control, when it is not the
        /// bound property.
        /// </summary>
        public string ValidationPath { get; set; }

        /// <summary>
        /// The filters an entity bound to the value is searched with (see the entity binding
        /// configs): fixed (Info) or computed at each search (InfoProvider); at most one is set.
        /// </summary>
        public FilterInfo Info { get; set; }

        public Func<FilterInfo> InfoProvider { get; set; }

        public bool IsDirty()
        {
            return _dirty;
        }

        public void SetDirty()
        {
            _dirty = true;
        }

        public void ClearDirty()
        {
            _dirty = false;
        }

        /// <summary>
        /// Called after Value changed.
        /// </summary>
        protected virtual void OnValueChanged()
        {
        }

        protected override void OnPropertyChanged(DependencyPropertyChangedEventArgs args)
        {
            if (args.Property == ValidProperty && true.Equals(args.NewValue))
            {
                _dirty = false;
            }

            base.OnPropertyChanged(args);

            if (args.Property == ValueProperty)
            {
                OnValueChanged();
            }
        }
    }
}
