/*
 * Generate returns an empty sequence, so enumerating this generator yields no compilation units.
 * Alongside it sits a static helper that turns one property descriptor into an
 * ObjectParamInfoProperty model. That model has internal access on the property and on both
 * accessors, a DataMember attribute and a backing field typed like the property. It also gets
 * pre-get, pre-set and post-set hook names built from the configured entity settings.
 */
using System.Collections.Generic;
using System.Linq;

using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.MetaData.Descriptors.Services;
using SolraDex.AlyCE.ProjectGenerator.Common;
using SolraDex.AlyCE.ProjectGenerator.Config;
using SolraDex.AlyCE.ProjectGenerator.Extension.Metadata;
using SolraDex.AlyCE.ProjectGenerator.Model;
using SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Entities;

namespace SolraDex.AlyCE.ProjectGenerator.CodeGeneration.Code {
    public sealed class ObjectParamInfoCompilationUnitGenerator : ICompilationUnitGenerator {
        private readonly IBizDescriptor _bizDescriptor;
        private readonly ProjectType _bizType;
        private readonly IFileSystemStructure _fileSystemStructure;

        internal ObjectParamInfoCompilationUnitGenerator(IBizDescriptor bizDescriptor, ProjectType bizType, IFileSystemStructure fileSystemStructure) {
            _bizDescriptor = bizDescriptor;
            _bizType = bizType;
            _fileSystemStructure = fileSystemStructure;
        }

        public IEnumerable<CompilationUnit> Generate() {
            return Enumerable.Empty<CompilationUnit>();
        }

        private static Property BuildObjectParamInfoProperty(IPropertyDescriptor propertyDescriptor) {

            var property = new ObjectParamInfoProperty();
            property.Attributes.Add("DataMember");
            property.AccessModifier = AccessModifier.Internal;
            property.GetAccessModifier = AccessModifier.Internal;
            property.SetAccessModifier = AccessModifier.Internal;
            property.Name = propertyDescriptor.PropertyName;
            property.Type = propertyDescriptor.GetSystemPropertyType();
            property.BackingField = new FieldInfo {
                AccessModifier = propertyDescriptor.GetBackingFieldAccessModifier(),
                Type = property.Type,
                Name = propertyDescriptor.GetBackingFieldName()
            };
            // TrimEnd removes any trailing run of '{', '0' and '}' characters from the configured
            // pattern, and then the trimmed property name is appended. For example, pattern
            // "OnPreGet{0}" with property Name gives "OnPreGetName".
            property.PreGetMethodName = string.Format("{0}{1}", ApplicationOptions.Component.EntitySettings.PreGetMethodName.TrimEnd("{0}".ToArray()), property.Name.Trim());
            property.PreSetMethodName = string.Format("{0}{1}", ApplicationOptions.Component.EntitySettings.PreSetMethodName.TrimEnd("{0}".ToArray()), property.Name.Trim());
            property.PostSetMethodName = string.Format("{0}{1}", ApplicationOptions.Component.EntitySettings.PostSetMethodName.TrimEnd("{0}".ToArray()), property.Name.Trim());
            // Change notification is switched off for these properties. Mandatory is added after
            // DataMember, and only when the descriptor is marked mandatory.
            property.IsNotificationDisabled = true;
            if (propertyDescriptor.Mandatory) {
                property.Attributes.Add("Mandatory");
            }

            return property;
        }
    }
}
