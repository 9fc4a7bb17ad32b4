// Stand-in for Nancy.Swagger, written from its callers in this tree: metadata modules describe
// named routes with a fluent builder, the catalogs collect tags and models, and SwaggerModule
// serves the Swagger 2.0 document of every loaded route at /api-docs.
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using Nancy.Metadata.Modules;
using Nancy.Routing;
using Nancy.Swagger.Services;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using Newtonsoft.Json.Serialization;
using Swagger.ObjectModel;
using Swagger.ObjectModel.Builders;

namespace Nancy.Swagger
{
    public partial class SwaggerModelData
    {
        public Type ModelType { get; set; }
        public string Description { get; set; }
    }

    public class SwaggerResponseData
    {
        public string Description { get; set; }
        public Type SchemaType { get; set; }
        public bool IsArray { get; set; }
        public IDictionary<string, Header> Headers { get; } = new Dictionary<string, Header>();
    }

    public class SwaggerRouteData
    {
        public SwaggerRouteData()
        {
            Tags = new List<string>();
            Consumes = new List<string>();
            Produces = new List<string>();
            Parameters = new List<Parameter>();
            Responses = new SortedDictionary<int, SwaggerResponseData>();
        }

        public string OperationId { get; set; }
        public IList<string> Tags { get; private set; }
        public string Summary { get; set; }
        public string Description { get; set; }
        public IList<string> Consumes { get; private set; }
        public IList<string> Produces { get; private set; }
        public IList<Parameter> Parameters { get; private set; }
        public IDictionary<int, SwaggerResponseData> Responses { get; private set; }
    }

    public class SwaggerRouteDataBuilder
    {
        internal readonly SwaggerRouteData Data = new SwaggerRouteData();

        public SwaggerRouteDataBuilder Operation(Action<OperationBuilder> operation)
        {
            operation(new OperationBuilder(Data));
            return this;
        }
    }

    public static class RouteDescriptionExtensions
    {
        public static SwaggerRouteData AsSwagger(this RouteDescription description, Action<SwaggerRouteDataBuilder> builder)
        {
            var routeBuilder = new SwaggerRouteDataBuilder();
            builder(routeBuilder);
            return routeBuilder.Data;
        }
    }
}

namespace Nancy.Swagger.Services
{
    public interface ISwaggerModelCatalog
    {
        SwaggerModelData AddModel<T>();
        void AddModels(params Type[] types);
        SwaggerModelData GetModelForType<T>();
        SwaggerModelData GetModelForType(Type type);
        IEnumerable<SwaggerModelData> Models { get; }
    }

    public interface ISwaggerTagCatalog
    {
        void AddTag(Tag tag);
        IEnumerable<Tag> Tags { get; }
    }

    public class DefaultSwaggerModelCatalog : ISwaggerModelCatalog
    {
        private readonly List<SwaggerModelData> _models = new List<SwaggerModelData>();

        public SwaggerModelData AddModel<T>()
        {
            return Add(typeof(T));
        }

        public void AddModels(params Type[] types)
        {
            foreach (var type in types) Add(type);
        }

        public SwaggerModelData GetModelForType<T>()
        {
            return GetModelForType(typeof(T));
        }

        /// <summary>The model of the type, or null when it was not added.</summary>
        public SwaggerModelData GetModelForType(Type type)
        {
            lock (_models) return _models.FirstOrDefault(m => m.ModelType == type);
        }

        /// <summary>The model of the type, added with one property description per public property.</summary>
        private SwaggerModelData Add(Type type)
        {
            lock (_models)
            {
                var model = _models.FirstOrDefault(m => m.ModelType == type);
                if (model != null) return model;
                _models.Add(model = new SwaggerModelData { ModelType = type });
                foreach (var property in type.GetProperties(System.Reflection.BindingFlags.Public | System.Reflection.BindingFlags.Instance).Where(p => p.CanRead && p.GetIndexParameters().Length == 0))
                    model.Properties.Add(new SwaggerModelPropertyData { Name = property.Name, Type = property.PropertyType });
                return model;
            }
        }

        public IEnumerable<SwaggerModelData> Models
        {
            get { lock (_models) return _models.ToList(); }
        }
    }

    public class DefaultSwaggerTagCatalog : ISwaggerTagCatalog
    {
        private readonly List<Tag> _tags = new List<Tag>();

        public void AddTag(Tag tag)
        {
            lock (_tags)
                if (!_tags.Any(t => t.Name == tag.Name)) _tags.Add(tag);
        }

        public IEnumerable<Tag> Tags
        {
            get { lock (_tags) return _tags.ToList(); }
        }
    }

    /// <summary>Types documented as another type (e.g. decimal as double), for the whole document.</summary>
    public static class SwaggerTypeMapping
    {
        private static readonly Dictionary<Type, Type> Mappings = new Dictionary<Type, Type>();

        public static bool IsMappedType(Type type)
        {
            lock (Mappings) return Mappings.ContainsKey(type);
        }

        public static void AddTypeMapping(Type type, Type mappedType)
        {
            lock (Mappings) Mappings[type] = mappedType;
        }

        /// <summary>The type a type is documented as, following the mappings.</summary>
        public static Type GetMappedType(Type type)
        {
            lock (Mappings)
            {
                Type mapped;
                for (var i = 0; i < 10 && Mappings.TryGetValue(type, out mapped); i++) type = mapped;
                return type;
            }
        }
    }

    /// <summary>The "info" part of the document.</summary>
    public static class SwaggerMetadataProvider
    {
        internal static string Title = "API";
        internal static string Version = "1.0";
        internal static string Description;
        internal static Contact Contact;
        internal static string TermsOfService;

        public static void SetInfo(string title, string version, string description, Contact contact = null, string termsOfService = null)
        {
            Title = title;
            Version = version;
            Description = description;
            Contact = contact;
            TermsOfService = termsOfService;
        }
    }
}

namespace Nancy.Swagger.Modules
{
    public abstract class SwaggerMetadataModule : MetadataModule<SwaggerRouteData>
    {
        protected SwaggerMetadataModule(ISwaggerModelCatalog modelCatalog, ISwaggerTagCatalog tagCatalog)
        {
            ModelCatalog = modelCatalog;
            TagCatalog = tagCatalog;
        }

        protected ISwaggerModelCatalog ModelCatalog { get; private set; }
        protected ISwaggerTagCatalog TagCatalog { get; private set; }
    }

    public class SwaggerModule : NancyModule
    {
        private static readonly DefaultContractResolver Resolver = new DefaultContractResolver();

        public SwaggerModule(IRouteCacheProvider routeCache, IMetadataModuleResolver metadataResolver, ISwaggerModelCatalog models, ISwaggerTagCatalog tags)
            : base("/api-docs")
        {
            Get["/"] = _ =>
            {
                var document = BuildDocument(routeCache, metadataResolver, models, tags, Request.Url.BasePath);
                var bytes = Encoding.UTF8.GetBytes(document.ToString(Formatting.None));
                return new Response { ContentType = "application/json; charset=utf-8", Contents = s => s.Write(bytes, 0, bytes.Length) };
            };
        }

        private static JObject BuildDocument(IRouteCacheProvider routeCache, IMetadataModuleResolver metadataResolver,
            ISwaggerModelCatalog models, ISwaggerTagCatalog tags, string basePath)
        {
            var info = new JObject { ["title"] = SwaggerMetadataProvider.Title, ["version"] = SwaggerMetadataProvider.Version };
            if (SwaggerMetadataProvider.Description != null) info["description"] = SwaggerMetadataProvider.Description;
            if (SwaggerMetadataProvider.TermsOfService != null) info["termsOfService"] = SwaggerMetadataProvider.TermsOfService;
            if (SwaggerMetadataProvider.Contact != null) info["contact"] = JObject.FromObject(SwaggerMetadataProvider.Contact);

            var definitions = new JObject();
            var paths = new JObject();
            foreach (var module in routeCache.GetModules().Where(m => !(m is SwaggerModule)))
            {
                var metadataModule = metadataResolver.GetMetadataModule(module);
                foreach (var route in module.Routes.Select(r => r.Description))
                {
                    var path = string.Join("/", route.Path.Split('/').Select(s => s.StartsWith("{") && s.Contains(":") ? s.Substring(0, s.IndexOf(':')) + "}" : s));
                    var item = paths[path] as JObject;
                    if (item == null) paths[path] = item = new JObject();
                    var data = metadataModule == null ? null : metadataModule.GetMetadata(route) as SwaggerRouteData;
                    item[route.Method.ToLowerInvariant()] = Operation(route, data, definitions, models);
                }
            }
            foreach (var model in models.Models)
            {
                var schema = Definition(model.ModelType, definitions, models);
                if (model.Description != null) schema["description"] = model.Description;
            }
            var document = new JObject
            {
                ["swagger"] = "2.0",
                ["info"] = info,
                ["basePath"] = string.IsNullOrEmpty(basePath) ? "/" : basePath,
                ["tags"] = new JArray(tags.Tags.Select(t => new JObject { ["name"] = t.Name, ["description"] = t.Description })),
                ["paths"] = paths,
                ["definitions"] = definitions
            };
            return document;
        }

        private static JObject Operation(RouteDescription route, SwaggerRouteData data, JObject definitions, ISwaggerModelCatalog models)
        {
            var operation = new JObject();
            var responses = new JObject();
            if (data == null)
            {
                if (!string.IsNullOrEmpty(route.Name)) operation["operationId"] = route.Name;
                responses["200"] = new JObject { ["description"] = "OK" };
                operation["responses"] = responses;
                return operation;
            }
            if (data.OperationId != null) operation["operationId"] = data.OperationId;
            if (data.Tags.Count > 0) operation["tags"] = new JArray(data.Tags);
            if (data.Summary != null) operation["summary"] = data.Summary;
            if (data.Description != null) operation["description"] = data.Description;
            if (data.Consumes.Count > 0) operation["consumes"] = new JArray(data.Consumes);
            if (data.Produces.Count > 0) operation["produces"] = new JArray(data.Produces);
            if (data.Parameters.Count > 0)
                operation["parameters"] = new JArray(data.Parameters.Select(p =>
                {
                    var parameter = new JObject { ["name"] = p.Name, ["in"] = p.In == ParameterIn.Form ? "formData" : ToCamel(p.In.ToString()) };
                    if (p.Description != null) parameter["description"] = p.Description;
                    if (p.Required.HasValue) parameter["required"] = p.Required.Value;
                    if (p.Type != null) parameter["type"] = p.Type;
                    if (p.Format != null) parameter["format"] = p.Format;
                    if (p.Enum != null) parameter["enum"] = new JArray(p.Enum);
                    if (p.CollectionFormat.HasValue) parameter["collectionFormat"] = p.CollectionFormat.Value.ToString().ToLowerInvariant();
                    var body = p as BodyParameter;
                    if (body != null && body.SchemaType != null)
                    {
                        Definition(body.SchemaType, definitions, models);
                        parameter["schema"] = new JObject { ["$ref"] = "#/definitions/" + body.SchemaType.Name };
                    }
                    return parameter;
                }));
            foreach (var response in data.Responses)
            {
                var r = new JObject { ["description"] = response.Value.Description ?? string.Empty };
                if (response.Value.SchemaType != null)
                {
                    Definition(response.Value.SchemaType, definitions, models);
                    var reference = new JObject { ["$ref"] = "#/definitions/" + response.Value.SchemaType.Name };
                    r["schema"] = response.Value.IsArray ? new JObject { ["type"] = "array", ["items"] = reference } : reference;
                }
                if (response.Value.Headers.Count > 0)
                    r["headers"] = new JObject(response.Value.Headers.Select(h => new JProperty(h.Key, new JObject { ["type"] = "string", ["description"] = h.Value.Description ?? string.Empty })));
                responses[response.Key.ToString()] = r;
            }
            operation["responses"] = responses;
            return operation;
        }

        /// <summary>
        /// The schema of a type; a type of the model catalog is described by its model (property
        /// names, types, descriptions, required and enum values), another type by its public properties.
        /// </summary>
        private static JObject Definition(Type type, JObject definitions, ISwaggerModelCatalog models)
        {
            var existing = definitions[type.Name] as JObject;
            if (existing != null) return existing;
            var schema = new JObject { ["type"] = "object" };
            definitions[type.Name] = schema;
            var properties = new JObject();
            var model = models.GetModelForType(type);
            if (model != null)
            {
                var required = new JArray();
                foreach (var property in model.Properties)
                {
                    var p = PropertySchema(property.Type ?? typeof(object));
                    if (property.Description != null) p["description"] = property.Description;
                    if (property.Enum != null) p["enum"] = new JArray(property.Enum);
                    if (property.Required) required.Add(property.Name);
                    properties[property.Name] = p;
                }
                if (required.Count > 0) schema["required"] = required;
            }
            else
            {
                var contract = Resolver.ResolveContract(type) as JsonObjectContract;
                if (contract != null)
                {
                    foreach (var property in contract.Properties.Where(p => !p.Ignored && p.Readable))
                        properties[property.PropertyName] = PropertySchema(property.PropertyType);
                }
            }
            schema["properties"] = properties;
            return schema;
        }

        private static JObject PropertySchema(Type type)
        {
            var primitive = Primitive.FromType(SwaggerTypeMapping.GetMappedType(type));
            var p = new JObject();
            if (primitive != null)
            {
                p["type"] = primitive.Type;
                if (primitive.Format != null) p["format"] = primitive.Format;
            }
            else p["type"] = typeof(System.Collections.IEnumerable).IsAssignableFrom(type) ? "array" : "object";
            return p;
        }

        private static string ToCamel(string text)
        {
            return char.ToLowerInvariant(text[0]) + text.Substring(1);
        }
    }
}
