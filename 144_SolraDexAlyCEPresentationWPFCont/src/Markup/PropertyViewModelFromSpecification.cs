/*
 * Defines XAML markup extensions that find the element and dependency property they are applied to
 * through IProvideValueTarget. PropertyFromSpecfication and Mapping subscribe to that element's
 * DataContextChanged. Mapping then returns a placeholder matching the property's type, while
 * PropertyFromSpecfication returns null. The other extensions hold binding-style settings and
 * return null for every target. When the target cannot be resolved, PropertyFromSpecfication and
 * Mapping return themselves, which lets WPF evaluate them again later, as it does inside
 * templates.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows;
using System.Windows.Markup;
using System.Windows.Data;
using SolraDex.AlyCE.DomainModel.Specification;
using Microsoft.Practices.Prism.ViewModel;
using SolraDex.AlyCE.Presentation.IATTibasMobile;

namespace SolraDex.AlyCE.Presentation.WPF.Controls.Markup
{
    public class PropertyViewModelFromSpecification : MarkupExtension
    {
        private DependencyObject _targetObject;
        private DependencyProperty _targetProperty;

        public PropertyViewModelFromSpecification()
        {
        }

        public PropertyViewModelFromSpecification(string specificationName)
        {
            this.SpecificationName = specificationName;
        }

        public string SpecificationName { get; set; }

        public override object ProvideValue(IServiceProvider provider)
        {
            return null;
        }

        /// <summary>
        /// Returns true only when both a DependencyObject and a DependencyProperty are found. On
        /// false, one out value may still be set, as when the object is a DependencyObject but the
        /// property is a plain CLR property.
        /// </summary>
        private bool TryGetTargetItems(IServiceProvider provider, out DependencyObject target, out DependencyProperty dp)
        {
            target = null;
            dp = null;
            if (provider == null) return false;

            IProvideValueTarget service = (IProvideValueTarget)provider.GetService(typeof(IProvideValueTarget));
            if (service == null) return false;

            target = service.TargetObject as DependencyObject;
            dp = service.TargetProperty as DependencyProperty;
            return target != null && dp != null;
        }

        private void control_DataContextChanged(object sender, DependencyPropertyChangedEventArgs e)
        {
        }

        private void SetMapping(Field element, FrameworkElement control)
        {
        }
    }

    public class PropertyBinding : MarkupExtension
    {
        private DependencyObject _targetObject;
        private DependencyProperty _targetProperty;

        public PropertyBinding()
        {
        }

        public PropertyBinding(string propertyName)
        {
            this.PropertyName = propertyName;
        }

        public string PropertyName { get; set; }

        public override object ProvideValue(IServiceProvider provider)
        {
            return null;
        }

        /// <summary>
        /// Unlike the other copies, this writes straight into _targetObject and _targetProperty, so
        /// each call overwrites the pair left by the previous one.
        /// </summary>
        private bool TryGetTargetItems(IServiceProvider provider)
        {
            _targetObject = null;
            _targetProperty = null;
            if (provider == null) return false;

            IProvideValueTarget service = (IProvideValueTarget)provider.GetService(typeof(IProvideValueTarget));
            if (service == null) return false;

            _targetObject = service.TargetObject as DependencyObject;
            _targetProperty = service.TargetProperty as DependencyProperty;
            return _targetObject != null && _targetProperty != null;
        }

        /// <summary>
        /// Only a non-null DataContext triggers the mapping. sender must be a FrameworkElement, or
        /// the cast throws.
        /// </summary>
        private void control_DataContextChanged(object sender, DependencyPropertyChangedEventArgs e)
        {
            if (e.NewValue != null)
            {
                // No Field is passed, only the element whose DataContext changed.
                SetMapping(null, (FrameworkElement)sender);
            }
        }

        private void SetMapping(Field element, FrameworkElement control)
        {
        }

        private void SetMapping2(Field element, FrameworkElement control)
        {
        }
    }

    public class PropertyFromSpecfication : MarkupExtension
    {
        private DependencyObject _targetObject;
        private DependencyProperty _targetProperty;

        public PropertyFromSpecfication()
        {
        }

        public PropertyFromSpecfication(string specificationName)
        {
            this.SpecificationName = specificationName;
        }

        public string SpecificationName { get; set; }

        public override object ProvideValue(IServiceProvider provider)
        {
            // The out arguments write the resolved pair straight into the instance fields.
            bool result = TryGetTargetItems(provider, out _targetObject, out _targetProperty);
            if (!result)
            {
                // Returning the extension itself, instead of a value, defers evaluation while the
                // target is not yet a real element and dependency property.
                return this;
            }
            if (result)
            {
                // The target must be a FrameworkElement. A FrameworkContentElement or other
                // DependencyObject makes this cast throw.
                FrameworkElement e = (FrameworkElement)_targetObject;
                if (e.DataContext != null)
                {
                }

                // Each successful ProvideValue adds one more handler, and through it the element
                // keeps this extension alive.
                e.DataContextChanged += new DependencyPropertyChangedEventHandler(control_DataContextChanged);
            }

            // After subscribing, the target property itself receives null.
            return null;
        }

        private bool TryGetTargetItems(IServiceProvider provider, out DependencyObject target, out DependencyProperty dp)
        {
            target = null;
            dp = null;
            if (provider == null) return false;

            IProvideValueTarget service = (IProvideValueTarget)provider.GetService(typeof(IProvideValueTarget));
            if (service == null) return false;
            
            target = service.TargetObject as DependencyObject;
            dp = service.TargetProperty as DependencyProperty;
            return target != null && dp != null;
        }

        private void control_DataContextChanged(object sender, DependencyPropertyChangedEventArgs e)
        {
        }
    }

    public class CellMapping : MarkupExtension
    {
        private DependencyObject _targetObject;
        private DependencyProperty _targetProperty;

        public CellMapping()
        {
        }

        public CellMapping(string specificationName)
        {
            this.SpecificationName = specificationName;
        }

        /// <summary>
        /// These mirror the matching settings of a WPF Binding, so XAML can write them in the same
        /// form.
        /// </summary>
        public IValueConverter Converter { get; set; }
        public System.Windows.Data.BindingMode BindingMode { get; set; }
        public object ConverterParamter { get; set; }
        public string BindingPath { get; set; }
        public bool ValidatesOnDataErrors { get; set; }
        public bool ValidatesOnExceptions { get; set; }
        /// <summary>
        /// Lets XAML give the culture as an IETF tag such as "en-US".
        /// </summary>
        [TypeConverter(typeof(CultureInfoIetfLanguageTagConverter))]
        public System.Globalization.CultureInfo ConverterCulture { get; set; }
        public string SpecificationName { get; set; }

        public override object ProvideValue(IServiceProvider provider)
        {
            return null;
        }

        private bool TryGetTargetItems(IServiceProvider provider, out DependencyObject target, out DependencyProperty dp)
        {
            target = null;
            dp = null;
            if (provider == null) return false;

            IProvideValueTarget service = (IProvideValueTarget)provider.GetService(typeof(IProvideValueTarget));
            if (service == null) return false;

            target = service.TargetObject as DependencyObject;
            dp = service.TargetProperty as DependencyProperty;
            return target != null && dp != null;
        }
    }

    public class CellDescriptorBinding : MarkupExtension
    {
        private DependencyObject _targetObject;
        private DependencyProperty _targetProperty;

        public CellDescriptorBinding()
        {
        }

        public CellDescriptorBinding(string path)
        {
            this.Path = path;
        }

        public string Path { get; set; }

        public override object ProvideValue(IServiceProvider provider)
        {
            return null;
        }

        private bool TryGetTargetItems(IServiceProvider provider, out DependencyObject target, out DependencyProperty dp)
        {
            target = null;
            dp = null;
            if (provider == null) return false;

            IProvideValueTarget service = (IProvideValueTarget)provider.GetService(typeof(IProvideValueTarget));
            if (service == null) return false;

            target = service.TargetObject as DependencyObject;
            dp = service.TargetProperty as DependencyProperty;
            return target != null && dp != null;
        }
    }

    public class Mapping : MarkupExtension
    {
        /// <summary>
        /// Static, so one list is shared by every Mapping instance and every derived instance.
        /// </summary>
        protected static List<Tuple<string, bool>> _propertyNames;
        private DependencyObject _targetObject;
        private DependencyProperty _targetProperty;

        public Mapping()
        {
        }

        static Mapping()
        {
        }
        public IValueConverter Converter { get; set; }
        public object ConverterParameter { get; set; }
        public bool ValidatesOnDataErrors { get; set; }
        public bool ValidatesOnExceptions { get; set; }
        [TypeConverter(typeof(CultureInfoIetfLanguageTagConverter))]
        public System.Globalization.CultureInfo ConverterCulture { get; set; }
        public string SpecificationName { get; set; }
        public System.Windows.Data.BindingMode Mode { get; set; }
        public UpdateSourceTrigger UpdateSourceTrigger { get; set; }

        /// <summary>
        /// Returns a placeholder that fits the target's type: Visibility.Visible, true, 0 for int
        /// and int?, an empty string, the property's default value for other value types, and null
        /// for anything else. A null cannot be stored in a value-type property such as Visibility or bool.
        /// </summary>
        public override object ProvideValue(IServiceProvider provider)
        {
            // Fills the instance fields, so a Mapping instance that is reused keeps only its
            // latest target.
            bool result = TryGetTargetItems(provider, out _targetObject, out _targetProperty);
            if (!result)
            {
                return this;
            }
            if (result)
            {
                // This has the same FrameworkElement requirement as PropertyFromSpecfication, and
                // it subscribes before any placeholder is chosen.
                FrameworkElement e = (FrameworkElement)_targetObject;

                e.DataContextChanged += new DependencyPropertyChangedEventHandler(control_DataContextChanged);
            }

            // The checks run in order. Visibility and bool come before the general value-type
            // case, so a bool target gets true rather than its registered default.
            if (_targetProperty.PropertyType == typeof(Visibility))
            {
                return Visibility.Visible;
            }
            else if (_targetProperty.PropertyType == typeof(bool))
            {
                return true;
            }
            else if (_targetProperty.PropertyType == typeof(int) || _targetProperty.PropertyType == typeof(int?))
            {
                return 0;
            }
            else if (_targetProperty.PropertyType == typeof(string))
            {
                // A string target gets an empty string, so it shows as blank rather than null.
                return "";
            }
            else if (_targetProperty.PropertyType.IsValueType)
            {
                // GetMetadata with the target object returns the metadata for that object's type,
                // so a default overridden by a derived control is used. For example, an enum
                // property gets its registered default member.
                return _targetProperty.GetMetadata(_targetObject).DefaultValue;
            }
            else return null;
        }

        private bool TryGetTargetItems(System.IServiceProvider provider, out DependencyObject target, out DependencyProperty dp)
        {
            target = null;
            dp = null;
            if (provider == null) return false;

            IProvideValueTarget service = (IProvideValueTarget)provider.GetService(typeof(IProvideValueTarget));
            if (service == null) return false;

            target = service.TargetObject as DependencyObject;
            dp = service.TargetProperty as DependencyProperty;
            return target != null && dp != null;
        }

        private void control_DataContextChanged(object sender, DependencyPropertyChangedEventArgs e)
        {
        }
    }
}
