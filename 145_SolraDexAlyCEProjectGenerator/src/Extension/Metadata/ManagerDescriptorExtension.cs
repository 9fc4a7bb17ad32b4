/*
 * Extension methods that derive a manager's generic base class, its assembly name and its
 * namespace. The assembly name comes from the biz component of the entity behind the manager's
 * DTO. GetNamespace builds on GetAssemblyName, which calls Fill on the DTO descriptor and so may
 * set its Entity link as a side effect.
 */
using System.ComponentModel;
using SolraDex.AlyCE.MetaData.Descriptors.Services;
using System.Diagnostics;

namespace SolraDex.AlyCE.ProjectGenerator.Extension.Metadata
{
    [EditorBrowsable(EditorBrowsableState.Never)]
    internal static class ManagerDescriptorExtension {

        /// <summary>
        /// For a DTO named OrderDto, an edit manager gives "BaseManager&lt;OrderDto&gt;" and a
        /// search manager gives "BaseSearchManager&lt;OrderDto&gt;". Any other manager type gives
        /// null.
        /// </summary>
        public static string GetBaseClassAsString(this IManagerDescriptor descriptor) {
            Debug.Assert(descriptor != null);

            switch (descriptor.ManagerType) {
                case Shared.EmbeddedManagerTypeEnum.EditManager:
                    return string.Format("BaseManager<{0}>", descriptor.DTOName);
                case Shared.EmbeddedManagerTypeEnum.SearchManager:
                    return string.Format("BaseSearchManager<{0}>", descriptor.DTOName);
                default:
                    return null;
            }
            
        }

        public static string GetNamespace(this IManagerDescriptor descriptor) {
            Debug.Assert(descriptor != null);

            return string.Format("{0}.Managers", descriptor.GetAssemblyName());
        }

        public static string GetAssemblyName(this IManagerDescriptor descriptor) {
            Debug.Assert(descriptor != null);
            Debug.Assert(descriptor.DTODescriptor != null);
            IDTODescriptor dtoDescriptor = descriptor.DTODescriptor;
            // Fill stores the entity on the shared DTO descriptor. Without it, Entity may still be
            // null when read on the next line.
            dtoDescriptor.Fill(); // careful

            MetaData.Descriptors.IEntityDescriptor entityDescriptor = dtoDescriptor.Entity;
            Debug.Assert(entityDescriptor != null);
            // For a component named Sales this gives "SolraDex.FenriVia.Sales";
            // GetNamespace appends ".Managers".
            return string.Format("SolraDex.FenriVia.{0}", entityDescriptor.BizDescriptor.ComponentName);
        }
    }
}
