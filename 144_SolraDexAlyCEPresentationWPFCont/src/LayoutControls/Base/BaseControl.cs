/*
 * Base user control for labelled layout controls: it carries shared label, visibility,
 * validation-template and header settings as dependency properties and builds a "label = value"
 * summary for a header. Changes to IsVisible, IsParentMaximized and ShowOnlyInMaximized all go
 * through OnVisibilityCallback, which recomputes Visibility from the three together.
 * GetHeaderString joins GetLabel and GetText. Each reads its dependency property and, when that is
 * empty, walks the path of the Binding set on it over DataContext with GetValueFromObject. GetText
 * finds its property through GetHeaderDependencyProperty, so a derived control picks its header
 * value by marking one static field with HeaderPropertyAttribute.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Reflection;
using System.Windows.Data;
using SolraDex.AlyCE.Presentation.WPF.Controls.Attributes;

namespace SolraDex.AlyCE.Presentation.WPF.Controls.LayoutControls.Base
{
    /// <summary>
    /// Where the label sits relative to the control; Left is the default for the LabelPosition
    /// property.
    /// </summary>
    public enum LabelPosition
    {
        Left,
        Top
    }

    public class BaseControl : UserControl, IShowInHeaderControl
    {
        public static readonly DependencyProperty HeaderContentProperty = DependencyProperty.Register("HeaderContent", typeof(string), typeof(BaseControl), new FrameworkPropertyMetadata(string.Empty));

        public string HeaderContent
        {
            get { return (string)GetValue(HeaderContentProperty); }
            set { SetValue(HeaderContentProperty, value); }
        }

        public static readonly DependencyProperty LabelProperty = DependencyProperty.Register("Label", typeof(string), typeof(BaseControl), new PropertyMetadata(string.Empty));

        public string Label
        {
            get { return (string)GetValue(LabelProperty); }
            set { SetValue(LabelProperty, value); }
        }

        public static readonly DependencyProperty LabelIsVisibleProperty = DependencyProperty.Register("LabelIsVisible", typeof(bool), typeof(BaseControl), new PropertyMetadata(true));

        public bool LabelIsVisible
        {
            get { return (bool)GetValue(LabelIsVisibleProperty); }
            set { SetValue(LabelIsVisibleProperty, value); }
        }

        public static readonly DependencyProperty LabelPositionProperty = DependencyProperty.Register("LabelPosition", typeof(LabelPosition), typeof(BaseControl), new PropertyMetadata(LabelPosition.Left));

        public LabelPosition LabelPosition
        {
            get { return (LabelPosition)GetValue(LabelPositionProperty); }
            set { SetValue(LabelPositionProperty, value); }
        }

        /// <summary>
        /// This IsVisible hides UIElement.IsVisible, so code reading IsVisible through a UIElement
        /// reference gets the framework's read-only value instead. Setting this one drives
        /// Visibility through OnVisibilityCallback.
        /// </summary>
        public static readonly DependencyProperty IsVisibleProperty = DependencyProperty.Register("IsVisible", typeof(bool), typeof(BaseControl), new FrameworkPropertyMetadata(true, OnVisibilityCallback));

        public bool IsVisible
        {
            get { return (bool)GetValue(IsVisibleProperty); }
            set { SetValue(IsVisibleProperty, value); }
        }

        /// <summary>
        /// Registered under the name IsParentMaximized, which is the name bindings and styles must
        /// use. It affects Visibility only while ShowOnlyInMaximized is true.
        /// </summary>
        public static readonly DependencyProperty IsParentExpandedProperty = DependencyProperty.Register("IsParentMaximized", typeof(bool), typeof(BaseControl), new PropertyMetadata(false, OnVisibilityCallback));

        public bool IsParentMaximized
        {
            get { return (bool)GetValue(IsParentExpandedProperty); }
            set { SetValue(IsParentExpandedProperty, value); }
        }

        /// <summary>
        /// Holds a resource key, not a template; OnErrorTemplateKeyChanged resolves the key to the
        /// control's Validation error template.
        /// </summary>
        public static readonly DependencyProperty ErrorTemplateKeyProperty = DependencyProperty.Register("ErrorTemplateKey", typeof(string), typeof(BaseControl), new PropertyMetadata(string.Empty, OnErrorTemplateKeyChanged));

        public string ErrorTemplateKey
        {
            get { return (string)GetValue(ErrorTemplateKeyProperty); }
            set { SetValue(ErrorTemplateKeyProperty, value); }
        }
        /// <summary>
        /// Sets Visibility from IsVisible and, when ShowOnlyInMaximized is set, from IsParentMaximized too
        /// </summary>
        /// <param name="source"></param>
        /// <param name="e"></param>
        private static void OnVisibilityCallback(DependencyObject source, DependencyPropertyChangedEventArgs e)
        {
            // Reads the current values of all three properties instead of e.NewValue, so the
            // outcome doesn't depend on which one changed. With ShowOnlyInMaximized true,
            // IsVisible true and IsParentMaximized false, Visibility becomes Collapsed, and
            // maximizing the parent makes it Visible. Callbacks don't run for defaults, so
            // Visibility is untouched until one of the three is first changed.
            if (source is BaseControl)
            {
                var source_ = source as BaseControl;

                if (source_.ShowOnlyInMaximized)
                    source_.Visibility = source_.IsVisible && source_.IsParentMaximized ? Visibility.Visible : Visibility.Collapsed;
                else
                    source_.Visibility = source_.IsVisible ? Visibility.Visible : Visibility.Collapsed;
            }
        }

        private static void OnErrorTemplateKeyChanged(DependencyObject source, DependencyPropertyChangedEventArgs e)
        {
            if (source is BaseControl)
            {
                // Only a non-empty key does anything; setting the key back to empty leaves the
                // previously applied error template in place.
                if (String.IsNullOrEmpty(e.NewValue.ToString()) == false)
                {
                    var source_ = source as BaseControl;
                    ControlTemplate template = null;
                    // FindResource searches up the element tree and then application resources,
                    // and throws if the key isn't found. A resource under the key that isn't a
                    // ControlTemplate becomes null here, and null is what gets set.
                    template = source_.FindResource(e.NewValue.ToString()) as ControlTemplate;
                    Validation.SetErrorTemplate(source_, template);
                }
            }
        }

        public override void OnApplyTemplate()
        {
            base.OnApplyTemplate();
        }

        // Using a DependencyProperty as the backing store for ShowInHeader.  This enables animation, styling, binding, etc...
        public static readonly DependencyProperty ShowInHeaderProperty =
            DependencyProperty.Register("ShowInHeader", typeof(bool), typeof(BaseControl), new FrameworkPropertyMetadata(false));

        public bool ShowInHeader
        {
            get { return (bool)GetValue(ShowInHeaderProperty); }
            set { SetValue(ShowInHeaderProperty, value); }
        }

        public static readonly DependencyProperty ShowOnlyInMaximizedProperty =
            DependencyProperty.Register("ShowOnlyInMaximized", typeof(bool), typeof(BaseControl), new FrameworkPropertyMetadata(false, OnVisibilityCallback));

        public bool ShowOnlyInMaximized
        {
            get { return (bool)GetValue(ShowOnlyInMaximizedProperty); }
            set { SetValue(ShowOnlyInMaximizedProperty, value); }
        }

        public static readonly DependencyProperty IsManualProperty =
            DependencyProperty.Register("IsManual", typeof(bool), typeof(BaseControl), new FrameworkPropertyMetadata(false));

        public bool IsManual
        {
            get { return (bool)GetValue(IsManualProperty); }
            set{SetValue(IsManualProperty, value);}
        }


        public static readonly DependencyProperty MandatoryProperty =
            DependencyProperty.Register("Mandatory", typeof(bool), typeof(BaseControl), new FrameworkPropertyMetadata(false));

        public bool Mandatory
        {
            get { return (bool)GetValue(MandatoryProperty); }
            set { SetValue(MandatoryProperty, value); }
        }

        //LabelWidthGroupName

        public static readonly DependencyProperty LabelWidthGroupNameProperty =
            DependencyProperty.Register("LabelWidthGroupName", typeof(string), typeof(BaseControl), new PropertyMetadata("LabelWidth"));

        public string LabelWidthGroupName
        {
            get { return (string)GetValue(LabelWidthGroupNameProperty); }
            set { SetValue(LabelWidthGroupNameProperty, value); }
        }


        public BaseControl()
        {

        }

        /// <summary>
        /// Overridable. The base result is the label, then " = ", then the header value; for
        /// example, Label "Amount" with a marked property holding 12 gives "Amount = 12". With
        /// neither available the result is " = ".
        /// </summary>
        public virtual string GetHeaderString()
        {
            return GetLabel() + " = " + GetText();
        }

        private string GetLabel()
        {
            // The binding fallback covers an empty Label. The path is evaluated against this
            // control's DataContext whatever Source, ElementName or RelativeSource the binding
            // names. GetBinding gives null for a MultiBinding or PriorityBinding, which yields
            // empty.
            if (this.Label == null || this.Label == string.Empty)
            {
                Binding labelBinding = BindingOperations.GetBinding(this, BaseControl.LabelProperty);
                if (labelBinding == null || labelBinding.Path == null)
                    return string.Empty;
                PropertyPath innerValueBinding = labelBinding.Path;
                return GetValueFromObject(this.DataContext, innerValueBinding.Path);
            }
            else
                return this.Label;
        }

        public DependencyProperty GetHeaderDependencyProperty()
        {
            // Reflects over the runtime type, and FlattenHierarchy also finds public static fields
            // declared on base classes; only fields typed exactly DependencyProperty qualify.
            // GetFields returns fields in no guaranteed order, so with two marked fields it is
            // unspecified which one is used. Returns null when no field carries the attribute.
            IEnumerable<FieldInfo> allFields = this.GetType().GetFields(BindingFlags.Static | BindingFlags.Public | BindingFlags.FlattenHierarchy).Where(p => p.FieldType.Equals(typeof(DependencyProperty)));
            var header = allFields.FirstOrDefault((p) => p.CustomAttributes.Any(a => a.AttributeType == typeof(HeaderPropertyAttribute)));
            if (header != null)
                return header.GetValue(this) as DependencyProperty;
            else
                return null;
        }

        private string GetText()
        {
            var prop = GetHeaderDependencyProperty();
            if (prop != null)
            {
                object result = GetValue(prop);
                // A null or empty value falls back to the binding path on that property, evaluated
                // over DataContext as in GetLabel. A value such as 0 or false is not empty and is
                // used as is.
                if (result == null || result.ToString() == string.Empty)
                {
                    Binding valueBinding = BindingOperations.GetBinding(this, prop);
                    if (valueBinding == null || valueBinding.Path == null)
                        return string.Empty;
                    PropertyPath innerValueBinding = valueBinding.Path;
                    result = GetValueFromObject(this.DataContext, innerValueBinding.Path);
                }
                return result.ToString();
            }
            else
                return string.Empty;
        }

        private string GetValueFromObject(object obj, string propertyPath)
        {
            if (obj != null)
            {
                Type objType = obj.GetType();
                PropertyInfo propInfo = null;

                // Only dotted property names are understood. A segment with an index such as
                // "Items[0]" is not a property name, so GetProperty returns null and the result is
                // empty.
                string[] props = propertyPath.Split('.');
                object result = obj;
                // Example: a DataContext with an Orders list whose first element has Total 5,
                // walked with the path "Orders.Total", gives "5", because the second segment is
                // looked up on the first element's runtime type.
                foreach (var prop in props)
                {
                    // Each segment must be a public property of the current object's type; an
                    // unknown name yields empty.
                    propInfo = objType.GetProperty(prop);
                    if (propInfo == null)
                        return string.Empty;
                    object resultPropInfo = propInfo.GetValue(result, null);
                    if (resultPropInfo == null)
                        return string.Empty;
                    // A list step continues with its first element only; an empty list yields
                    // empty.
                    if (resultPropInfo is System.Collections.IList)
                    {
                        var list = resultPropInfo as System.Collections.IList;
                        if (list.Count == 0 || list[0] == null)
                            return string.Empty;
                        result = list[0];
                        objType = result.GetType();
                    }
                    else
                    {
                        // The next lookup uses the value's runtime type, so properties declared
                        // only on a derived type are found.
                        objType = resultPropInfo.GetType();
                        result = propInfo.GetValue(result, null);
                    }
                }
                return result.ToString();
            }
            else
                return string.Empty;
        }
    }

}
