/*
 * Extension methods that turn an entity property descriptor into generator inputs: the backing
 * field name, EDMX and store types, the CLR type with nullability, and its null literal.
 * Nullability follows one rule throughout. Listed value types become nullable only when the
 * property is neither mandatory nor a key; every other type counts as nullable.
 */
using System;
using System.ComponentModel;
using SolraDex.AlyCE.ProjectGenerator.Model;
using SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Edmx;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.EdmxGenerator;

namespace SolraDex.AlyCE.ProjectGenerator.Extension.Metadata
{
  	[EditorBrowsable(EditorBrowsableState.Never)]
    internal static class PropertyDescriptorExtension {

        /// <summary>
        /// "CustomerName" becomes "_customerName". The name must have at least one character, or
        /// Substring throws.
        /// </summary>
        public static string GetBackingFieldName(this IPropertyDescriptor propertyDecriptor) {
            string nameTemp = propertyDecriptor.PropertyName;
            return string.Format("_{0}{1}", nameTemp.Substring(0, 1).ToLowerInvariant(), nameTemp.Substring(1));
        }

        public static AccessModifier GetBackingFieldAccessModifier(this IPropertyDescriptor propertyDecriptor) {
            return AccessModifier.Private;
        }

        /// <summary>
        /// typeof(byte[]).ToString() is "System.Byte[]". Byte arrays map to the EDMX type "Binary";
        /// every other type name passes through unchanged.
        /// </summary>
        public static string GetEntityPropertyType(this IPropertyDescriptor propertyDescriptor) {
            if (propertyDescriptor.PropertyDomainInfo.SystemTypeName == typeof(byte[]).ToString()) return "Binary";

            return propertyDescriptor.PropertyDomainInfo.SystemTypeName;
        }

        // hardcoded mapping
        public static string GetStoreFieldType(this IPropertyDescriptor propertyDecriptor) {
           // When the DB map has no type name, the store column falls back to "nvarchar".
           return propertyDecriptor.PropertyDBMapDescriptor.DbTypeName ??  "nvarchar";
        }

        /// <summary>
        /// Only Calculated fields become Computed. Every other store type is treated as not
        /// generated by the store.
        /// </summary>
        public static StoreGeneratedPatternEnum GetStoreGeneratedPattern(this IPropertyDescriptor propertyDescriptor) {
            switch (propertyDescriptor.PropertyDBMapDescriptor.FieldStoreType) {
                case FieldStoreType.Calculated:
                    return StoreGeneratedPatternEnum.Computed;
            }
            return StoreGeneratedPatternEnum.None;
        }

        /// <summary>
        /// The Text format check comes first, so a Text property is String even if its system type
        /// is a byte array.
        /// </summary>
        public static PropertyType GetPropertyType(this IPropertyDescriptor propertyDescriptor) {
            if (propertyDescriptor.PropertyDomainInfo.GEType == DomainModel.FormatTypeEnum.Text) {
                return PropertyType.String;
            }

            if (propertyDescriptor.PropertyDomainInfo.SystemTypeName == typeof(byte[]).ToString()) return PropertyType.Binary;

            return PropertyType.Default;
        }

        /// <summary>
        /// No type name gives "System.Object". Mandatory or key properties keep their type as is.
        /// An optional "System.Int32" becomes "System.Nullable&lt;System.Int32&gt;", and
        /// "System.String" stays unchanged.
        /// </summary>
        public static string GetSystemPropertyType(this IPropertyDescriptor propertyDescriptor)
        {
            if (string.IsNullOrEmpty(propertyDescriptor.PropertyDomainInfo.SystemTypeName))
                return typeof(object).FullName;

            if (propertyDescriptor.Mandatory || propertyDescriptor.IsKey) return propertyDescriptor.PropertyDomainInfo.SystemTypeName;

            if (!ExtensionUtils.IsNullableType(propertyDescriptor.PropertyDomainInfo.SystemTypeName) && !propertyDescriptor.Mandatory)
            {
                return string.Format("System.Nullable<{0}>", propertyDescriptor.PropertyDomainInfo.SystemTypeName);
            }

            return propertyDescriptor.PropertyDomainInfo.SystemTypeName;
        }

        /// <summary>
        /// Gives the same answer as the wrapping done in GetSystemPropertyType. It is true for
        /// reference types and for optional, non-key value types.
        /// </summary>
        public static bool IsNullableType(this IPropertyDescriptor propertyDescriptor) {
            string systemTypeName = propertyDescriptor.PropertyDomainInfo.SystemTypeName;
            if (ExtensionUtils.ValueTypes.Contains(systemTypeName)) {
                return !(propertyDescriptor.Mandatory || propertyDescriptor.IsKey);
            }
            return true;
        }

        /// <summary>
        /// For a mandatory "System.Int32" this gives "default(System.Int32)"; nullable types give
        /// the literal "null".
        /// </summary>
        public static string GetNullValue(this IPropertyDescriptor propertyDescriptor) {
            if (IsNullableType(propertyDescriptor)) return "null";

            return "default(" + propertyDescriptor.PropertyDomainInfo.SystemTypeName + ")";
        }
    }
}
