/*
 * Extension methods that derive the namespace, class name, target .cs path and base-class text of
 * a generated DAL from an IDalDescriptor. Names come from the descriptor's TypeInfoDescriptor,
 * while the base class depends on EmbeddedDalType and on the root entity of the related biz
 * descriptor. A null descriptor fails with ArgumentNullException.
 */
using System;
using System.ComponentModel;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.ProjectGenerator.IO;
using SolraDex.AlyCE.ProjectGenerator.Model;
using SolraDex.AlyCE.Shared;

namespace SolraDex.AlyCE.ProjectGenerator.Extension.Metadata
{
    [EditorBrowsable(EditorBrowsableState.Never)]
    static class DalDescriptorExtension
    {
        public static string GetNameSpace(this IDalDescriptor dalDescriptor)
        {
            if (dalDescriptor == null)
                throw new ArgumentNullException("dalDescriptor");
            return dalDescriptor.TypeInfoDescriptor.GetNamespace();
        }

        public static string GetClassName(this IDalDescriptor dalDescriptor)
        {
            if (dalDescriptor == null)
                throw new ArgumentNullException("dalDescriptor");
            return dalDescriptor.TypeInfoDescriptor.GetClassName();
        }

        /// <summary>
        /// The caller's sourceType picks the folder. The exception is long-operation DALs, which
        /// always go to the LongOperationDal location whatever was passed.
        /// </summary>
        public static string GetCompilationUnitName(this IDalDescriptor dalDescriptor,
                                                    SourceType sourceType,
                                                    IFileSystemStructure fileSystemStructure)
        {
            if (dalDescriptor == null)
                throw new ArgumentNullException("dalDescriptor");
            if (fileSystemStructure == null)
                throw new ArgumentNullException("fileSystemStructure");

            string path;
            if(dalDescriptor.EmbeddedDalType==EmbeddedDalTypeEnum.LongOperation)
                path = fileSystemStructure.GetLocationFor(SourceType.LongOperationDal);
            else
                path = fileSystemStructure.GetLocationFor(sourceType);
            
           var combined = FileUtils.Combine(path, GetClassName(dalDescriptor));
            return FileUtils.SetExtension(combined, "cs");
        }

        /// <summary>
        /// The base class is built from the biz's root entity rather than from the DAL itself,
        /// using entity class, qualified key name and set name. Default and ReadOnly share the same
        /// BaseDal definition, and any EmbeddedDalType other than these and LongOperation throws
        /// ArgumentOutOfRangeException.
        /// </summary>
        public static string GetBaseClassAsString(this IDalDescriptor dalDescriptor,IBizDescriptor bizDescriptor)
        {
            if (dalDescriptor == null)
                throw new ArgumentNullException("dalDescriptor");

            
            System.Diagnostics.Debug.Assert(dalDescriptor.TypeInfoDescriptor != null,
                                            "dalDescriptor.TypeInfoDescriptor != null");
            System.Diagnostics.Debug.Assert(bizDescriptor.EntityRoot != null, "bizDescriptor.EntityRoot != null");

            var rootEntityDescriptor = bizDescriptor.EntityRoot;
            var dalType = dalDescriptor.EmbeddedDalType;

           
            var className = rootEntityDescriptor.GetClassName();
            if (dalType == EmbeddedDalTypeEnum.Default || dalType == EmbeddedDalTypeEnum.ReadOnly)
            {
                // The reflected name still carries its arity suffix.
                // TypeInfoDescriptor.GetBaseClassName receives it with the three type arguments
                // and produces the final text.
                var baseClassName = typeof(Dal.BaseDal<,,>).Name;
                var keyType = rootEntityDescriptor.GetEntityKeyName(true);
                var entitySetType = rootEntityDescriptor.GetClassSetName();
                var result = dalDescriptor.TypeInfoDescriptor.GetBaseClassName(baseClassName,
                                                                               className,
                                                                               keyType,
                                                                               entitySetType);

                return result;
            }

            if (dalType == EmbeddedDalTypeEnum.LongOperation)
            {
                // The reflected generic name is cut at the backtick, so the result reads
                // LongOperationBaseImpl<Order> instead of keeping the arity suffix.
                var baseClassName = typeof (LongOperationEngine.LongOperationBaseImpl<>).Name;
                if (baseClassName.Contains("`"))
                    baseClassName = baseClassName.Substring(0, baseClassName.IndexOf('`'));

                return string.Format("{0}<{1}>", baseClassName, className);
            }

            throw new ArgumentOutOfRangeException("dalDescriptor", dalType, "EmbeddedDalType unsupported");
        }
    }
}
