// Stand-in for Nancy.Metadata.Modules, written from its callers in this tree: a metadata module
// describes the named routes of one route module, and a resolver pairs the two.
using System;
using System.Collections.Generic;
using Nancy.Routing;

namespace Nancy.Metadata.Modules
{
    public interface IMetadataModule
    {
        Type MetadataType { get; }

        /// <summary>The metadata of the route, or null when the module does not describe it.</summary>
        object GetMetadata(RouteDescription description);
    }

    public interface IMetadataModuleResolver
    {
        /// <summary>The metadata module of the route module, or null.</summary>
        IMetadataModule GetMetadataModule(INancyModule module);
    }

    public abstract class MetadataModule<TMetadata> : IMetadataModule where TMetadata : class
    {
        private readonly IDictionary<string, Func<RouteDescription, TMetadata>> _describe = new Dictionary<string, Func<RouteDescription, TMetadata>>(StringComparer.Ordinal);

        /// <summary>Describe["routeName"] = description => metadata.</summary>
        protected IDictionary<string, Func<RouteDescription, TMetadata>> Describe
        {
            get { return _describe; }
        }

        public Type MetadataType
        {
            get { return typeof(TMetadata); }
        }

        public object GetMetadata(RouteDescription description)
        {
            Func<RouteDescription, TMetadata> describe;
            return description != null && _describe.TryGetValue(description.Name ?? string.Empty, out describe) ? describe(description) : null;
        }
    }
}
