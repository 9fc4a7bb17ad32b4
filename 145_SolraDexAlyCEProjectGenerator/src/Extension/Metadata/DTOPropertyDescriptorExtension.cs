/*
 * Extension methods that link a DTO property to the entity property it maps from, and describe
 * that mapping. FillProperty must run before GetDocumentation, because the documentation reads the
 * linked EntityPropertyDescriptor. It also uses the entity property's system type, made nullable
 * when needed.
 */
using System.ComponentModel;
using SolraDex.AlyCE.MetaData.Descriptors;
using System.Diagnostics;
using SolraDex.AlyCE.MetaData.Descriptors.Services;
using System.Linq;
using SolraDex.AlyCE.ProjectGenerator;

namespace SolraDex.AlyCE.ProjectGenerator.Extension.Metadata
{
    [EditorBrowsable(EditorBrowsableState.Never)]
    internal static class DTOPropertyDescriptorExtension 
    {
        /// <summary>
        /// Does nothing if the link already exists. Otherwise it picks the entity property whose
        /// name matches EntityPropertyName, ignoring case. Single throws if there is no match or
        /// more than one.
        /// </summary>
        public static void FillProperty(this IDTOPropertyDescriptor dtoPropertyDescriptor,IEntityDescriptor entityDescriptor) {
            Debug.Assert(dtoPropertyDescriptor != null);
            Debug.Assert(entityDescriptor != null);

            if (dtoPropertyDescriptor.EntityPropertyDescriptor != null) {
                return;//already populated
	        }

            string propertyName = dtoPropertyDescriptor.EntityPropertyName;
            Debug.Assert(! string.IsNullOrEmpty(propertyName));

            // map with the related entity
            IPropertyDescriptor propertyDescriptor = entityDescriptor.Properties.Single(p => p.PropertyName.Equals(propertyName, System.StringComparison.InvariantCultureIgnoreCase));

            dtoPropertyDescriptor.EntityPropertyDescriptor = propertyDescriptor;
        }

        /// <summary>
        /// For example, an optional decimal property Amount gives "Mapped from property Amount of
        /// type System.Nullable&lt;System.Decimal&gt;".
        /// </summary>
        public static string GetDocumentation(this IDTOPropertyDescriptor descriptor) {
            Debug.Assert(descriptor != null);
            IPropertyDescriptor entityPropertyDescriptor = descriptor.EntityPropertyDescriptor;
            Debug.Assert(entityPropertyDescriptor != null);
            return string.Format("Mapped from property {0} of type {1}",entityPropertyDescriptor.PropertyName,entityPropertyDescriptor.GetSystemPropertyType());
        }

        /// <summary>
        /// Wraps listed value types in System.Nullable when the property is not mandatory. For
        /// example, "System.Int32" becomes "System.Nullable&lt;System.Int32&gt;", while
        /// "System.String" is returned as is.
        /// </summary>
        private static string GetNullableType(string type, IPropertyDescriptor propertyDescriptor) {
            Debug.Assert(! string.IsNullOrEmpty(type));
            Debug.Assert(propertyDescriptor != null);

            if (!ExtensionUtils.IsNullableType(type) && !propertyDescriptor.Mandatory) {
                return string.Format("System.Nullable<{0}>",type);
            }

            return type;
        }
    }
}
