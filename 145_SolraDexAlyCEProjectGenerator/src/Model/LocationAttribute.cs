using System;

namespace SolraDex.AlyCE.ProjectGenerator.Model
{
    /// <summary>
    /// Defines the location on tfs from which to retrieve the template library
    /// </summary>
    [AttributeUsage(AttributeTargets.Field)]
    public sealed class LocationAttribute : Attribute
    {
        public LocationAttribute(string location)
        {
            Location = location;
        }

        public string Location { get; private set; }
    }

    /// <summary>
    /// Decorates a display property to define its order in the order textbox dropdown
    /// </summary>
    [AttributeUsage(AttributeTargets.Property)]
    public sealed class OrderAttribute : Attribute
    {
        public OrderAttribute(int order)
        {
            Order = order;
        }

        public int Order { get; private set; }
    }

    /// <summary>
    /// Pairs a format string with how the property is treated; PropType is Normal unless given.
    /// </summary>
    [AttributeUsage(AttributeTargets.Property)]
    public sealed class TestFormatAttribute : Attribute
    {
        public TestFormatAttribute(string format, FormatPropertyType propType = FormatPropertyType.Normal)
        {
            Format = format;
            PropType = propType;
        }

        public string Format { get; private set; }
        public FormatPropertyType PropType { get; private set; }
    }

    [AttributeUsage(AttributeTargets.Property)]
    public sealed class FileNameFilterAttribute : Attribute
    {
        public FileNameFilterAttribute(string filter)
        {
            Filter = filter;
        }

        public string Filter { get; private set; }
    }

    /// <summary>
    /// Identifies the option pin handlers
    /// </summary>
    [AttributeUsage(AttributeTargets.Property)]
    public sealed class OptionAttribute : Attribute
    {
        public OptionAttribute()
        {
        }
    }

    /// <summary>
    /// Will not serialize the target property
    /// </summary>
    [AttributeUsage(AttributeTargets.Property)]
    public sealed class ExcludeAttribute : Attribute
    {
        public ExcludeAttribute()
        {
        }
    }
}
