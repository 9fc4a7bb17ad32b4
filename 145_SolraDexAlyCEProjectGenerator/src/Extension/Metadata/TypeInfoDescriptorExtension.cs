/*
 * Extension helpers that derive class, key class, base class, namespace and assembly names from
 * type-info descriptors for generated entity code. Several methods follow the BaseEntityDescriptor
 * chain recursively until they reach a root type, so an inheritance chain must end without a
 * cycle. Non-null descriptors are required and checked with ArgumentNullException. The Activation
 * presence is only checked with Debug.Assert, so it is enforced in debug builds alone.
 */
using System;
using System.ComponentModel;
using System.Diagnostics;
using System.Linq;
using SolraDex.AlyCE.MetaData.Descriptors;

namespace SolraDex.AlyCE.ProjectGenerator.Extension.Metadata
{
    [EditorBrowsable(EditorBrowsableState.Never)]
    internal static class TypeInfoDescriptorExtension
    {
        public static string GetClassName(this ITypeInfoDescriptor typeInfoDescriptor)
        {
            if (typeInfoDescriptor == null)
                throw new ArgumentNullException("typeInfoDescriptor");

            Debug.Assert(typeInfoDescriptor.Activation != null);
            // Keeps the last dot-separated segment, e.g. "Shop.Model.Customer" gives "Customer". A
            // name with no dot is returned whole.
            return typeInfoDescriptor.Activation.FullClassName.Split('.').Last();
        }

        public static bool HasBaseClass(this ITypeInfoDescriptor typeInfoDescriptor)
        {
            if (typeInfoDescriptor == null)
                throw new ArgumentNullException("typeInfoDescriptor");

            return !string.IsNullOrEmpty(typeInfoDescriptor.BaseClassName);
        }

        /// <summary>
        /// keyTypeInfoDescriptor is the key of the entity described by typeInfoDescriptor. Only
        /// typeInfoDescriptor is null-checked.
        /// </summary>
        public static string GetKeyClassName(this ITypeInfoDescriptor keyTypeInfoDescriptor, ITypeInfoDescriptor typeInfoDescriptor)
        {
            if (typeInfoDescriptor == null)
                throw new ArgumentNullException("typeInfoDescriptor");

            Debug.Assert(keyTypeInfoDescriptor.Activation != null);
            var entityDescriptor = typeInfoDescriptor.BaseEntityDescriptor;
            // A type with no base entity uses its own key class name. Otherwise the call recurses
            // with the base entity's key descriptor and type info, so the root entity's key class
            // wins.
            if (entityDescriptor == null)
                return keyTypeInfoDescriptor.GetClassName();

            var entityKeyDescriptor = entityDescriptor.TypeKeyInfoDescriptor;
            return entityKeyDescriptor.GetKeyClassName(entityDescriptor.TypeInfoDescriptor);
        }

        public static string GetNamespace(this ITypeInfoDescriptor typeInfoDescriptor)
        {
            if (typeInfoDescriptor == null)
                throw new ArgumentNullException("typeInfoDescriptor");

            Debug.Assert(typeInfoDescriptor.Activation != null);
            return typeInfoDescriptor.Activation.Namespace;
        }

        public static string GetAssemblyName(this ITypeInfoDescriptor typeInfoDescriptor)
        {
            if (typeInfoDescriptor == null)
                throw new ArgumentNullException("typeInfoDescriptor");

            Debug.Assert(typeInfoDescriptor.Activation != null);
            return typeInfoDescriptor.Activation.AssemblyName;
        }

        /// <summary>
        /// A custom BaseClassName is used as a template only when it contains all three
        /// placeholders, {EntityType}, {EntityKeyType} and {EntitySetType}. If any one is missing,
        /// the default base class is used instead.
        /// </summary>
        public static string GetBaseClassName(
            this ITypeInfoDescriptor typeInfoDescriptor,
            string defaultBaseClassName,
            string className,
            string classKeyName,
            string classSetName)
        {
            if (typeInfoDescriptor == null)
                throw new ArgumentNullException("typeInfoDescriptor");

            Debug.Assert(typeInfoDescriptor.Activation != null);
            if (typeInfoDescriptor.HasBaseClass())
            {
                string baseClassName = typeInfoDescriptor.BaseClassName;
                if (baseClassName.IndexOf("{EntityType}", StringComparison.Ordinal) >= 0 &&
                     baseClassName.IndexOf("{EntityKeyType}", StringComparison.Ordinal) >= 0 &&
                     baseClassName.IndexOf("{EntitySetType}", StringComparison.Ordinal) >= 0)
                {
                    // For example "Base<{EntityType}, {EntityKeyType}, {EntitySetType}>" with
                    // Customer, CustomerKey and CustomerSet gives "Base<Customer, CustomerKey,
                    // CustomerSet>".
                    return
                        baseClassName.Replace("{EntityType}", className, StringComparison.CurrentCulture).Replace(
                            "{EntityKeyType}", classKeyName, StringComparison.CurrentCulture).Replace(
                                "{EntitySetType}", classSetName, StringComparison.CurrentCulture);
                }
            }

            // A reflected generic name such as "Foo`3" is cut to "Foo" before the three type
            // arguments are added.
            if (defaultBaseClassName.Contains("`")) defaultBaseClassName = defaultBaseClassName.Substring(0, defaultBaseClassName.IndexOf('`'));
            return string.Format("{0}<{1}, {2}, {3}>", defaultBaseClassName, className, classKeyName, classSetName);
        }

        /// <summary>
        /// Walks up through base entities until a type without a BaseClassName is found, and
        /// returns that root's short class name.
        /// </summary>
        public static string GetEntityKeyParentClass(this ITypeInfoDescriptor typeInfoDescriptor)
        {
            if (typeInfoDescriptor == null)
                throw new ArgumentNullException("typeInfoDescriptor");

            if (!typeInfoDescriptor.HasBaseClass())
                return typeInfoDescriptor.GetClassName();

            var baseEntityDescriptor = typeInfoDescriptor.BaseEntityDescriptor;
            return baseEntityDescriptor.TypeInfoDescriptor.GetEntityKeyParentClass();
        }

        /// <summary>
        /// Recurses while the entity reports a base class, returning the type info of the topmost
        /// entity in the chain. An entity with no base class returns its own type info.
        /// </summary>
        public static ITypeInfoDescriptor GetBaseTypeInfoDescriptor(this IEntityDescriptor entityDescriptor)
        {
            if (entityDescriptor == null)
                throw new ArgumentNullException("entityDescriptor");

            var typeInfoDescriptor = entityDescriptor.TypeInfoDescriptor;
            if (entityDescriptor.HasBaseClass())
            {
                var baseEntity = typeInfoDescriptor.BaseEntityDescriptor;
                return baseEntity.GetBaseTypeInfoDescriptor();
            }

            return typeInfoDescriptor;
        }
    }
}
