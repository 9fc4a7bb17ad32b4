// Stand-in for the Swagger.ObjectModel types used in this tree (tags, parameters, primitive types).
using System;
using System.Collections.Generic;

namespace Swagger.ObjectModel
{
    public class Tag
    {
        public string Name { get; set; }
        public string Description { get; set; }
    }

    public class Contact
    {
        public string Name { get; set; }
        public string Url { get; set; }
        public string Email { get; set; }
    }

    public enum ParameterIn
    {
        Query,
        Header,
        Path,
        FormData,
        Body,
        Form
    }

    public enum CollectionFormats
    {
        Csv,
        Ssv,
        Tsv,
        Pipes,
        Multi
    }

    public class Parameter
    {
        public string Name { get; set; }
        public ParameterIn In { get; set; }
        public string Description { get; set; }
        public bool? Required { get; set; }
        public string Type { get; set; }
        public string Format { get; set; }
        public IEnumerable<object> Enum { get; set; }
        public CollectionFormats? CollectionFormat { get; set; }
        public object Default { get; set; }
    }

    /// <summary>The request body, with the type of its schema.</summary>
    public class BodyParameter : Parameter
    {
        public Type SchemaType { get; set; }
    }

    public class Header
    {
        public string Description { get; set; }
    }

    /// <summary>The Swagger type and format of a .NET type; null for a complex type.</summary>
    public class Primitive
    {
        public string Type { get; private set; }
        public string Format { get; private set; }

        public static bool IsPrimitive(Type type)
        {
            return FromType(type) != null;
        }

        public static Primitive FromType(Type type)
        {
            type = Nullable.GetUnderlyingType(type) ?? type;
            if (type == typeof(int) || type == typeof(short) || type == typeof(byte)) return new Primitive { Type = "integer", Format = "int32" };
            if (type == typeof(long)) return new Primitive { Type = "integer", Format = "int64" };
            if (type == typeof(float)) return new Primitive { Type = "number", Format = "float" };
            if (type == typeof(double) || type == typeof(decimal)) return new Primitive { Type = "number", Format = "double" };
            if (type == typeof(bool)) return new Primitive { Type = "boolean" };
            if (type == typeof(DateTime) || type == typeof(DateTimeOffset)) return new Primitive { Type = "string", Format = "date-time" };
            if (type == typeof(string) || type == typeof(Guid) || type == typeof(char) || type.IsEnum) return new Primitive { Type = "string" };
            return null;
        }
    }
}
