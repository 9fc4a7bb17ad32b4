// Stand-in for Swagger.ObjectModel.Builders (part of Nancy.Swagger): the fluent builders of an
// operation, its responses and its body parameter, written from their callers in this tree.
using System;
using System.Collections.Generic;
using Nancy.Swagger;

namespace Swagger.ObjectModel.Builders
{
    public class OperationBuilder
    {
        private readonly SwaggerRouteData _data;

        internal OperationBuilder(SwaggerRouteData data)
        {
            _data = data;
        }

        public OperationBuilder OperationId(string id) { _data.OperationId = id; return this; }
        public OperationBuilder Tags(params string[] tags) { foreach (var t in tags) _data.Tags.Add(t); return this; }
        public OperationBuilder Tag(string tag) { _data.Tags.Add(tag); return this; }
        public OperationBuilder Summary(string summary) { _data.Summary = summary; return this; }
        public OperationBuilder Description(string description) { _data.Description = description; return this; }
        public OperationBuilder ConsumeMimeTypes(params string[] types) { foreach (var t in types) _data.Consumes.Add(t); return this; }
        public OperationBuilder ConsumeMimeType(string type) { _data.Consumes.Add(type); return this; }
        public OperationBuilder ProduceMimeTypes(params string[] types) { foreach (var t in types) _data.Produces.Add(t); return this; }
        public OperationBuilder ProduceMimeType(string type) { _data.Produces.Add(type); return this; }
        public OperationBuilder Parameters(IEnumerable<Parameter> parameters) { foreach (var p in parameters) _data.Parameters.Add(p); return this; }
        public OperationBuilder Parameters(params Parameter[] parameters) { return Parameters((IEnumerable<Parameter>)parameters); }
        public OperationBuilder Parameter(Parameter parameter) { _data.Parameters.Add(parameter); return this; }

        /// <summary>A parameter described by the builder.</summary>
        public OperationBuilder Parameter(Action<ParameterBuilder> parameter)
        {
            var builder = new ParameterBuilder();
            parameter(builder);
            _data.Parameters.Add(builder.Data);
            return this;
        }

        /// <summary>The request body, described by the builder.</summary>
        public OperationBuilder BodyParameter(Action<BodyParameterBuilder> parameter)
        {
            var builder = new BodyParameterBuilder();
            parameter(builder);
            _data.Parameters.Add(builder.Data);
            return this;
        }

        public OperationBuilder Response(int statusCode, Action<ResponseBuilder> response)
        {
            var builder = new ResponseBuilder();
            response(builder);
            _data.Responses[statusCode] = builder.Data;
            return this;
        }
    }

    public class ParameterBuilder
    {
        internal readonly Parameter Data = new Parameter();

        public ParameterBuilder In(ParameterIn place) { Data.In = place; return this; }
        public ParameterBuilder Name(string name) { Data.Name = name; return this; }
        public ParameterBuilder Description(string description) { Data.Description = description; return this; }
        public ParameterBuilder Required(bool required) { Data.Required = required; return this; }
        public ParameterBuilder Enum(params object[] values) { Data.Enum = values; return this; }

        /// <summary>The Swagger type and format of a primitive .NET type.</summary>
        public ParameterBuilder Type(Type type)
        {
            var primitive = Primitive.FromType(type);
            Data.Type = primitive == null ? "object" : primitive.Type;
            Data.Format = primitive == null ? null : primitive.Format;
            return this;
        }
    }

    public class BodyParameterBuilder
    {
        internal readonly BodyParameter Data = new BodyParameter { In = ParameterIn.Body, Required = true };

        public BodyParameterBuilder Name(string name) { Data.Name = name; return this; }
        public BodyParameterBuilder Description(string description) { Data.Description = description; return this; }

        public BodyParameterBuilder Schema<T>()
        {
            Data.SchemaType = typeof(T);
            return this;
        }
    }

    public class ResponseBuilder
    {
        internal readonly SwaggerResponseData Data = new SwaggerResponseData();

        public ResponseBuilder Schema<T>(Action<SchemaBuilder> schema = null)
        {
            Data.SchemaType = typeof(T);
            if (schema != null) schema(new SchemaBuilder(Data));
            return this;
        }

        public ResponseBuilder Description(string description)
        {
            Data.Description = description;
            return this;
        }

        public ResponseBuilder Header(string name, Header header)
        {
            Data.Headers[name] = header;
            return this;
        }
    }

    public class SchemaBuilder
    {
        private readonly SwaggerResponseData _data;

        internal SchemaBuilder(SwaggerResponseData data)
        {
            _data = data;
        }

        /// <summary>The response is a collection of the schema type.</summary>
        public SchemaBuilder CollectionFormat(CollectionFormats format)
        {
            _data.IsArray = true;
            return this;
        }
    }
}
