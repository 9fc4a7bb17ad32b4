// Stand-in for Nancy.Swagger, continued: the model descriptions that web modules give through
// ISwaggerModelDataProvider (SwaggerModelData.ForType with a fluent builder of the model and its
// properties). Written from its callers in this tree (099's model data providers).
using System;
using System.Collections.Generic;
using System.Linq.Expressions;

namespace Nancy.Swagger
{
    public partial class SwaggerModelData
    {
        private readonly List<SwaggerModelPropertyData> _properties = new List<SwaggerModelPropertyData>();

        /// <summary>The described properties of the model.</summary>
        public IList<SwaggerModelPropertyData> Properties
        {
            get { return _properties; }
        }

        /// <summary>The description of model T built by the given builder.</summary>
        public static SwaggerModelData ForType<T>(Action<SwaggerModelDataBuilder<T>> build)
        {
            var builder = new SwaggerModelDataBuilder<T>();
            if (build != null) build(builder);
            return builder.Data;
        }
    }

    public class SwaggerModelPropertyData
    {
        public string Name { get; set; }
        public string Description { get; set; }
        public bool Required { get; set; }
        /// <summary>The type the property is documented as (set from the model's type by the catalog).</summary>
        public Type Type { get; set; }
        public IEnumerable<object> Enum { get; set; }
    }

    public class SwaggerModelDataBuilder<T>
    {
        internal readonly SwaggerModelData Data = new SwaggerModelData { ModelType = typeof(T) };

        public SwaggerModelDataBuilder<T> Description(string description)
        {
            Data.Description = description;
            return this;
        }

        /// <summary>The property named by the expression (x => x.Name).</summary>
        public SwaggerModelPropertyDataBuilder Property<TProperty>(Expression<Func<T, TProperty>> property)
        {
            var member = property.Body as MemberExpression;
            if (member == null) throw new ArgumentException("Expected a property of " + typeof(T).Name, "property");
            var data = new SwaggerModelPropertyData { Name = member.Member.Name };
            Data.Properties.Add(data);
            return new SwaggerModelPropertyDataBuilder(data);
        }
    }

    public class SwaggerModelPropertyDataBuilder
    {
        private readonly SwaggerModelPropertyData _data;

        internal SwaggerModelPropertyDataBuilder(SwaggerModelPropertyData data)
        {
            _data = data;
        }

        public SwaggerModelPropertyDataBuilder Description(string description)
        {
            _data.Description = description;
            return this;
        }

        public SwaggerModelPropertyDataBuilder Required(bool required)
        {
            _data.Required = required;
            return this;
        }
    }
}

namespace Nancy.Swagger.Services
{
    /// <summary>A web module's description of one of its models.</summary>
    public interface ISwaggerModelDataProvider
    {
        SwaggerModelData GetModelData();
    }
}
