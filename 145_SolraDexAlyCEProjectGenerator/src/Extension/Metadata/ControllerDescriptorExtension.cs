/*
 * Derives the names a generated controller needs from a controller descriptor: its base class, its
 * metadata base class, and the namespaces for the controller and its metadata. Base classes are
 * chosen by the descriptor's embedded controller type, and namespaces are built from its component
 * name. Each method checks for a null descriptor only through Debug.Assert, so the check runs only
 * in debug builds.
 */
using System.ComponentModel;
using System.Diagnostics;
using SolraDex.AlyCE.MetaData.Descriptors.Services;
using SolraDex.AlyCE.Shared;
 

namespace SolraDex.AlyCE.ProjectGenerator.Extension.Metadata
{
    [EditorBrowsable(EditorBrowsableState.Never)]
    internal static class ControllerDescriptorExtension
    {
        /// <summary>
        /// Gets the base class as string.
        /// </summary>
        public static string GetBaseClassAsString(this IControllerDescriptor descriptor)
        {
            Debug.Assert(descriptor != null);

            // Metadata controllers derive from V1Controller and search controllers from
            // BaseSearchController; any other type yields null, which callers must handle.
            switch (descriptor.ControllerType)
            {
                case EmbeddedControllerTypeEnum.Metadata:
                    return "V1Controller";

                case EmbeddedControllerTypeEnum.Search:
                    return "BaseSearchController";

                default:
                    return null;
            }
        }

        public static string GetBaseMetadataClassAsString(this IControllerDescriptor descriptor)
        {
            Debug.Assert(descriptor != null);

            // Both embedded types share one metadata base class, and any other type again gives
            // null.
            switch (descriptor.ControllerType)
            {
                case EmbeddedControllerTypeEnum.Metadata:
                case EmbeddedControllerTypeEnum.Search:
                    return "V1MetadataController";

                default:
                    return null;
            }
        }

        public static string GetNamespace(this IControllerDescriptor descriptor)
        {
            Debug.Assert(descriptor != null);
            
            // A component name of Orders gives SolraDex.FenriVia.Orders.Controllers; the name is
            // inserted as is.
            return string.Format("SolraDex.FenriVia.{0}.Controllers", descriptor.ComponentName);
        }

        public static string GetNamespaceMetadata(this IControllerDescriptor descriptor)
        {
            Debug.Assert(descriptor != null);

            // Mirrors the controller namespace with a Metadata suffix, e.g.
            // SolraDex.FenriVia.Orders.Metadata.
            return string.Format("SolraDex.FenriVia.{0}.Metadata", descriptor.ComponentName);
        }
    }
}
