/*
 * Extension methods that give an object-parameter descriptor its generated namespace, class name,
 * base class and .cs file path. Namespace and class name are passed through to its
 * TypeInfoDescriptor. The file path is built from that class name, so it always stays in step with
 * the generated class.
 */
using System.ComponentModel;
using System.Diagnostics;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.MetaData.Factories.Tools;
using SolraDex.AlyCE.ProjectGenerator.Model;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.ProjectGenerator.IO;

namespace SolraDex.AlyCE.ProjectGenerator.Extension.Metadata
{
    [EditorBrowsable(EditorBrowsableState.Never)]
    internal static class ObjectParamDescriptorExtension {
        public static string GetObjectParamInfoNameSpace(this IObjectParamDescriptor objectParamInfo) {
            Debug.Assert(objectParamInfo != null);
            return objectParamInfo.TypeInfoDescriptor.GetNamespace();
        }

        public static string GetObjectParamInfoClassName(this IObjectParamDescriptor objectParamInfo) {
            Debug.Assert(objectParamInfo != null);
            return objectParamInfo.TypeInfoDescriptor.GetClassName();
        }

        /// <summary>
        /// When the type info names no base class, the short name "BaseObjectParamsInfo" is
        /// returned (Type.Name, without a namespace). Otherwise the configured BaseClassName is
        /// used as is.
        /// </summary>
        public static string GetObjectParamInfoBaseClassAsString(this IObjectParamDescriptor objectParamInfo) {
            Debug.Assert(objectParamInfo != null);

            if (!objectParamInfo.TypeInfoDescriptor.HasBaseClass()) {
                return typeof(BaseObjectParamsInfo).Name;
            }
            return objectParamInfo.TypeInfoDescriptor.BaseClassName;
        }

        /// <summary>
        /// For class name SearchParams this gives "SearchParams.cs" under the ServerObjectParamInfo
        /// source location.
        /// </summary>
        public static string GetObjParamInfoCompilationUnitName(this IObjectParamDescriptor objectParamInfo,
                                                                ProjectType bizType,
                                                                IFileSystemStructure fileSystemStructure) {
            string location = fileSystemStructure.GetLocationFor(SourceType.ServerObjectParamInfo);

            return
                FileUtils.SetExtension(
                    FileUtils.Combine(location, objectParamInfo.GetObjectParamInfoClassName()),"cs");

        }
    }
}
