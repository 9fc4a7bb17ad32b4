// Written from the callers in this part (the original file is missing): the type converters
// that show framework objects in property grids.
using System;
using System.ComponentModel;
using System.Globalization;

namespace Ox.Framework.Sys.ComposantModel
{
    /// <summary>The text shown for an expandable object (a type or a property).</summary>
    [AttributeUsage(AttributeTargets.Class | AttributeTargets.Interface | AttributeTargets.Property | AttributeTargets.Field, AllowMultiple = false, Inherited = true)]
    public sealed class PRISATRODisplayValueExpandableObjectConverterAttribute : PRISATROBaseAttribute
    {
        private readonly string displayValue;

        public PRISATRODisplayValueExpandableObjectConverterAttribute(string displayValue)
        {
            this.displayValue = displayValue;
        }

        public string DisplayValue { get { return displayValue; } }
    }

    /// <summary>
    /// An expandable object shown as the text of its PRISATRODisplayValueExpandableObjectConverter
    /// attribute (on the property first, then on the type).
    /// </summary>
    public class PRISATRODisplayValueExpandableConverter : ExpandableObjectConverter
    {
        public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, Type destinationType)
        {
            if (destinationType == typeof(string) && value != null)
            {
                PRISATRODisplayValueExpandableObjectConverterAttribute att = null;
                if (context != null && context.PropertyDescriptor != null)
                    att = context.PropertyDescriptor.Attributes[typeof(PRISATRODisplayValueExpandableObjectConverterAttribute)] as PRISATRODisplayValueExpandableObjectConverterAttribute;
                if (att == null)
                    att = TypeDescriptor.GetAttributes(value)[typeof(PRISATRODisplayValueExpandableObjectConverterAttribute)] as PRISATRODisplayValueExpandableObjectConverterAttribute;
                if (att != null)
                    return att.DisplayValue;
            }
            return base.ConvertTo(context, culture, value, destinationType);
        }
    }

    /// <summary>An array whose items are expanded with the converter of their own type.</summary>
    public class PRISATROPolymorphArrayConverter : ArrayConverter
    {
        public override PropertyDescriptorCollection GetProperties(ITypeDescriptorContext context, object value, Attribute[] attributes)
        {
            return base.GetProperties(context, value, attributes);
        }
    }
}

namespace Ox.Framework.Sys.Config
{
    using System.Configuration;
    using Ox.Framework.Sys.Utils;

    /// <summary>Converts a type name of the configuration to its type, and back.</summary>
    public class PRISATROTypeNameConverter : ConfigurationConverterBase
    {
        public override object ConvertFrom(ITypeDescriptorContext ctx, CultureInfo ci, object data)
        {
            string name = data as string;
            if (STRUtils.IsNullOrWhiteSpace(name))
                return null;
            Type type = TypeUtils.GetTypeCharge(name.Trim(), false, true);
            if (type == null)
                throw new PRISATRONotFoundTypeNameConverterException("Type not found: " + name);
            return type;
        }

        public override object ConvertTo(ITypeDescriptorContext ctx, CultureInfo ci, object value, Type type)
        {
            Type t = value as Type;
            return t == null ? null : t.AssemblyQualifiedName;
        }
    }

    /// <summary>A configuration element of the framework.</summary>
    public abstract class PRISATROConfigurationElement : ConfigurationElement
    {
    }

    /// <summary>A configuration section of the framework.</summary>
    public abstract class PRISATROConfigurationSection : ConfigurationSection, IITCConfigurationSection
    {
        public string SectionName
        {
            get { return SectionInformation.SectionName; }
        }
    }
}
