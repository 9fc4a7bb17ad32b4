/*
 * Extension methods that turn an IBizDescriptor into the strings a code generator needs for a biz
 * class: namespace, class and interface names, target .cs file paths, base-class text and assembly
 * name. Most values come from the descriptor's TypeInfoDescriptor or its EntityRoot, and the
 * ProjectType picks the variant. Server is the main supported case, and GetNamespace and
 * GetClassName throw NotImplementedException for other project types. File paths join a folder
 * from IFileSystemStructure, chosen by whether the biz is a long-operation one, with the class
 * name and a cs extension.
 */
using System;
using System.ComponentModel;
using System.Diagnostics;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.ProjectGenerator.IO;
using SolraDex.AlyCE.ProjectGenerator.Model;
using SolraDex.AlyCE.Shared;

namespace SolraDex.AlyCE.ProjectGenerator.Extension.Metadata
{
    [EditorBrowsable(EditorBrowsableState.Never)]
    static class BizDescriptorExtension
    {
        /// <summary>
        /// Only Server is accepted, and the result is the namespace of the biz type itself. Any
        /// other ProjectType throws NotImplementedException.
        /// </summary>
        public static string GetNamespace(this IBizDescriptor bizDescriptor, ProjectType bizType)
        {
            Debug.Assert(bizDescriptor != null);

            if (bizType == Model.ProjectType.Server)
                return bizDescriptor.TypeInfoDescriptor.GetNamespace();
            else
                throw new NotImplementedException("GetNamespace per ProjectType diverso da Server");
        }

        /// <summary>
        /// Builds the full path of the generated biz class file: folder, then class name, then a
        /// Tests suffix for UnitTestServer, then the .cs extension. Example: a long-operation biz
        /// OrderBiz in a UnitTestServer project gives the LongOperationBizServer folder joined with
        /// OrderBizTests.cs.
        /// </summary>
        public static string GetCompilationUnitName(this IBizDescriptor bizDescriptor,
                                                    ProjectType bizType,
                                                    IFileSystemStructure fileSystemStructure)
        {
            Debug.Assert(bizDescriptor != null);

            var path = bizDescriptor.EmbeddedBizType == EmbeddedBizTypeEnum.LongOperation
                ? fileSystemStructure.GetLocationFor(SourceType.LongOperationBizServer)
                : fileSystemStructure.GetLocationFor(SourceType.ServerBiz);

            // A null or empty folder is treated as a configuration error, and the message names
            // the biz.
            if (string.IsNullOrEmpty(path))
                throw new InvalidOperationException(string.Format("SourceLocation not found for _controllerDescriptor '{0}'",
                                                                  bizDescriptor.BizName));
            var combined = FileUtils.Combine(path,
                                             GetClassName(bizDescriptor, bizType));

            // The suffix is added before SetExtension, so it becomes part of the file name
            // (OrderBiz becomes OrderBizTests.cs).
            if (bizType == ProjectType.UnitTestServer)
                combined += "Tests";

            return FileUtils.SetExtension(combined, "cs");
        }

        public static string GetInterfaceCompilationUnitName(this IBizDescriptor bizDescriptor,
                                                    ProjectType bizType,
                                                    IFileSystemStructure fileSystemStructure)
        {
            Debug.Assert(bizDescriptor != null);

            var path = bizDescriptor.EmbeddedBizType == EmbeddedBizTypeEnum.LongOperation
                ? fileSystemStructure.GetLocationFor(SourceType.LongOperationBizServer)
                : fileSystemStructure.GetLocationFor(SourceType.ServerBiz);

            if (string.IsNullOrEmpty(path))
                throw new InvalidOperationException(string.Format("SourceLocation not found for _controllerDescriptor '{0}'",
                                                                  bizDescriptor.BizName));
            var className = GetClassName(bizDescriptor, bizType).Insert(0, "I");
            var combined = FileUtils.Combine(path, className);

            return FileUtils.SetExtension(combined, "cs");
        }

        /// <summary>
        /// Server and UnitTestServer both yield the same name from TypeInfoDescriptor. The Tests
        /// suffix is added only by the file-name methods, not here.
        /// </summary>
        public static string GetClassName(this IBizDescriptor bizDescriptor,
                                          ProjectType bizType)
        {
            Debug.Assert(bizDescriptor != null);
           
           
            if (bizType == Model.ProjectType.Server || bizType == ProjectType.UnitTestServer)
            {
                Debug.Assert(bizDescriptor.TypeInfoDescriptor != null);
                return bizDescriptor.TypeInfoDescriptor.GetClassName();
            }
            else
                throw new NotImplementedException("GetClassName per ProjectType diverso da Server");
        }

        /// <summary>
        /// Built only from GetClassName, so it throws for the same project types. For example,
        /// OrderBiz becomes IOrderBiz.
        /// </summary>
        public static string GetInterfaceName(this IBizDescriptor bizDescriptor, ProjectType bizType)
        {
            var interfaceName = GetClassName(bizDescriptor, bizType);
            return interfaceName.Insert(0, "I");
        }

        public static string GetBaseClassAsString(this IBizDescriptor bizDescriptor, ProjectType bizType)
        {
            if (!string.IsNullOrEmpty(bizDescriptor.BaseClassName))
                return string.Format("{0}, {1}", bizDescriptor.BaseClassName, bizDescriptor.BizName.Insert(0, "I"));

            var baseClassName = string.Empty;
            if (bizDescriptor.EmbeddedBizType == EmbeddedBizTypeEnum.LongOperation)
                return string.Format("{0}, {1}", GetLongOperationBaseClassName(bizDescriptor, bizType), bizDescriptor.BizName.Insert(0, "I"));

            if (bizType == Model.ProjectType.Server)
            {
                // The reflected Name keeps its generic arity suffix. It is handed, with entity
                // class, key full name and set name, to TypeInfoDescriptor.GetBaseClassName, which
                // builds the final text; ReadOnly bizzes swap in BaseReadOnlyBiz first.
                baseClassName = typeof(Biz.BaseBiz<,,>).Name;

                if (bizDescriptor.EmbeddedBizType == EmbeddedBizTypeEnum.ReadOnly)
                    baseClassName = typeof(Biz.BaseReadOnlyBiz<,,>).Name;

                var typeBaseClassName = bizDescriptor.TypeInfoDescriptor.GetBaseClassName(baseClassName,
                                                                                   bizDescriptor.EntityRoot.GetClassName(),
                                                                                   bizDescriptor.EntityRoot.GetEntityKeyName(true),
                                                                                   bizDescriptor.EntityRoot.GetClassSetName());

                return string.Format("{0}, {1}", typeBaseClassName, bizDescriptor.BizName.Insert(0, "I"));
            }

            // For non-Server project types the three type arguments are entity class, qualified
            // key name and set name, for example BaseUIBiz<Order, Order.OrderKey, OrderSet>. No
            // interface is appended in this branch.
            baseClassName = "BaseUIBiz";
            if (baseClassName.Contains("`"))
                baseClassName = baseClassName.Substring(0,
                                                        baseClassName.IndexOf('`'));

            return string.Format("{0}<{1}, {2}, {3}>", baseClassName,
                                 bizDescriptor.EntityRoot.GetClassName(),
                                 bizDescriptor.EntityRoot.GetEntityKeyName(true),
                                 bizDescriptor.EntityRoot.GetClassSetName());
        }

        /// <summary>
        /// The long-operation base takes only the entity class as a type argument. Server uses the
        /// server base and every other project type the client one, for example
        /// BaseLongOperationBiz&lt;Order&gt;.
        /// </summary>
        static string GetLongOperationBaseClassName(IBizDescriptor bizDescriptor, ProjectType bizType)
        {
            string baseClassName = null;
            if (bizType == Model.ProjectType.Server)
                baseClassName = "BaseLongOperationBiz";
            else
                baseClassName = "BaseLongOperationBizClient";
            return string.Format("{0}<{1}>", baseClassName, bizDescriptor.EntityRoot.GetClassName());
        }

        /// <summary>
        /// bizType is not consulted. Long-operation bizzes get a fixed non-generic interface; all
        /// others pass the ITypedBiz generic name with the same three arguments as the Server
        /// branch of GetBaseClassAsString.
        /// </summary>
        public static string GetBaseInterfaceAsString(this IBizDescriptor bizDescriptor, ProjectType bizType)
        {
            if (bizDescriptor.EmbeddedBizType == EmbeddedBizTypeEnum.LongOperation)
                return "ILongOperationBiz";


            string baseInterfaceName = string.Empty;
            baseInterfaceName = typeof(Biz.ITypedBiz<,,>).Name;

            return bizDescriptor.TypeInfoDescriptor.GetBaseClassName(baseInterfaceName,
                                                                     bizDescriptor.EntityRoot.GetClassName(),
                                                                     bizDescriptor.EntityRoot.GetEntityKeyName(true),
                                                                     bizDescriptor.EntityRoot.GetClassSetName());
        }

        /// <summary>
        /// Only Server gets a value, and it is the assembly of the root entity's type rather than
        /// of the biz type. Other project types get an empty string.
        /// </summary>
        public static string GetAssemblyName(this IBizDescriptor bizDescriptor, ProjectType bizType)
        {
            Debug.Assert(bizDescriptor != null);

            string assemblyname;
            if (bizType == Model.ProjectType.Server)
            {
                Debug.Assert(bizDescriptor.TypeInfoDescriptor != null);
                assemblyname= bizDescriptor.EntityRoot.TypeInfoDescriptor.GetAssemblyName();
            }
            else
                assemblyname =string.Empty;
            return assemblyname;

        }
    }
}
