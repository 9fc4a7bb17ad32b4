/*
 * Turns DTO descriptors into compilation units, each holding one public partial class marked as a
 * data contract. Generate lazily walks every descriptor returned by the root descriptor, drops
 * those the shared marker already reports as marked, and skips the NonGeneratedDTO kind.
 * CreateCompilationUnit fills each remaining descriptor, builds its file path, usings and
 * namespace, and hands class construction to BuildClass. BuildClass joins plain properties and
 * relation properties from two static helpers. Each descriptor is marked once its unit is built,
 * so later filtering through the same marker can exclude it.
 */
using System.Collections.Generic;
using System.IO;
using System.Linq;
using SolraDex.AlyCE.MetaData.Descriptors.Services;
using SolraDex.AlyCE.ProjectGenerator.CodeGeneration.Generators;
using SolraDex.AlyCE.ProjectGenerator.Config;
using SolraDex.AlyCE.ProjectGenerator.Extension.Metadata;
using SolraDex.AlyCE.ProjectGenerator.Model;
using SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Entities;
using SolraDex.AlyCE.ProjectGenerator.Model.Context;
using SolraDex.AlyCE.ProjectGenerator.Output;
namespace SolraDex.AlyCE.ProjectGenerator.CodeGeneration.Code {
    public sealed class DTOCompilationUnitGenerator : ICompilationUnitGenerator {
        private readonly IMarker<IDTODescriptor> _marker;
        private readonly IDTODescriptor _dtoDescriptor;
        private readonly IFileSystemStructure _fileSystemStructure;
        /// <summary>
        /// Collects every descriptor that CreateCompilationUnit has processed, in processing order,
        /// and is exposed through DTONotYedGenerated.
        /// </summary>
        private IList<IDTODescriptor> _dtoNotYetGenerated;
        public DTOCompilationUnitGenerator(IMarker<IDTODescriptor> marker, IDTODescriptor dtoDescriptor, IFileSystemStructure fileSystemStructure) {
            if (marker == null)
                throw new System.ArgumentNullException("marker");
            if (dtoDescriptor == null)
                throw new System.ArgumentNullException("dtoDescriptor");
            if (fileSystemStructure == null)
                throw new System.ArgumentNullException("fileSystemStructure");
            this._marker = marker;
            this._dtoDescriptor = dtoDescriptor;
            this._fileSystemStructure = fileSystemStructure;
            this._dtoNotYetGenerated = new List<IDTODescriptor>();
        }
        public IList<IDTODescriptor> DTONotYedGenerated {
            get { return this._dtoNotYetGenerated; }
        }
        /// <summary>
        /// Lazy iterator: nothing is filled, marked or collected until the caller enumerates, and
        /// each unit is built only when it is requested.
        /// </summary>
        public IEnumerable<CompilationUnit> Generate() {
            // Where is evaluated per element during enumeration, so a descriptor marked while an
            // earlier unit was built is checked again against the marker when it comes up.
            var descriptors = this._dtoDescriptor.GetAllDtoDescriptors().Where(this.IsNotYetGenerated);
            foreach (var dtoDescriptor in descriptors) {
                // Skipped descriptors are logged at debug level only; they are neither filled,
                // collected nor marked, so they stay unmarked for any later run.
                if(dtoDescriptor.DTOType == SolraDex.AlyCE.Shared.EmbeddedDTOTypeEnum.NonGeneratedDTO) {
                    GenerationContext.Current.OutputManager.Inform($"Skipped generation for dto {dtoDescriptor.DTOName} type {dtoDescriptor.DTOType}", PriorityLevel.Debug);
                    continue;
                }
                yield return this.CreateCompilationUnit(dtoDescriptor);
            }
        }
        private CompilationUnit CreateCompilationUnit(IDTODescriptor dtoDescriptor) {
            if (dtoDescriptor == null)
                throw new System.ArgumentNullException("dtoDescriptor");
            // Fill runs before any name, namespace or member is read, because BuildClass and the
            // helpers depend on the filled descriptor.
            dtoDescriptor.Fill();
            this._dtoNotYetGenerated.Add(dtoDescriptor);
            var cUnit = new CompilationUnit();
            var dtoClassName = dtoDescriptor.DTOName;
            // The file name is the DTO name plus ".cs" in the DTO source folder, e.g. a DTO named
            // OrderDTO gives OrderDTO.cs under that folder.
            cUnit.FileName = Path.Combine(this._fileSystemStructure.GetLocationFor(SourceType.DTO), $"{dtoClassName}.{"cs"}");
            foreach (var usingElement in ApplicationOptions.Component.DTOSettings.DTOUsings) {
                cUnit.Usings.Add(usingElement.Name);
            }
            cUnit.Namespace = dtoDescriptor.GetNamespace();
            BuildClass(cUnit, dtoDescriptor);
            // Marking happens only after the unit is fully built; if BuildClass throws, the
            // descriptor stays unmarked but has already been added to the collected list.
            this._marker.Mark(dtoDescriptor);
            return cUnit;
        }
        private void BuildClass(CompilationUnit unit, IDTODescriptor dtoDescriptor) {
            var cInfo = new ClassInfo();
            cInfo.IsStatic = false;
            cInfo.AccessModifier = AccessModifier.Public;
            // The class is emitted as partial and non-custom, so other partial declarations of the
            // same name can extend it.
            cInfo.IsPartial = true;
            cInfo.IsCustom = false;
            cInfo.Name = dtoDescriptor.DTOName;
            cInfo.BaseClass = dtoDescriptor.GetBaseClassAsString();
            cInfo.Attributes.Add(@"DataContract(Namespace = """")");
            foreach(var prop in GetDtoProperties(dtoDescriptor)) {
                cInfo.AddProperty(prop);
            }

            foreach (var prop in GetDtoRelations(dtoDescriptor)) {
                cInfo.AddProperty(prop);
                // Relations to external DTOs add the related DTO's namespace to the unit's usings,
                // once per external relation.
                if(prop.IsExternal)
                    unit.Usings.Add(prop.DTORelatedNamespace);
            }

            unit.AddClass(cInfo);
        }
        internal static IEnumerable<PropertyBase> GetDtoProperties(IDTODescriptor dtoDescriptor) {
            if (dtoDescriptor == null)
                throw new System.ArgumentNullException("dtoDescriptor");
            foreach (var property in dtoDescriptor.Properties) {
                // FillProperty is given the descriptor's entity before the property type is read
                // from EntityPropertyDescriptor.
                property.FillProperty(dtoDescriptor.Entity);
                var prop = new Property {
                    AccessModifier = AccessModifier.Public,
                    SetAccessModifier = AccessModifier.Public,
                    GetAccessModifier = AccessModifier.Public,
                    Name = property.PropertyName,
                    Type = property.EntityPropertyDescriptor.GetSystemPropertyType()
                };
                prop.Documentation = new DocumentationInfo();
                prop.Documentation.AddFragment<SummaryFragment>(property.GetDocumentation(), false);
                prop.Attributes.Add("DataMember");
                yield return prop;
            }
        }
        internal static IEnumerable<DTORelationProperty> GetDtoRelations(IDTODescriptor dtoDescriptor) {
            if (dtoDescriptor == null)
                throw new System.ArgumentNullException("dtoDescriptor");

            foreach (var relation in dtoDescriptor.Relations) {
                // A relation whose related DTO has exactly this name is left out, so it produces
                // no property and no using.
                if(string.Equals("AttributiEstesiValoriDTO", relation.RelatedDTO.DTOName)) {
                    continue;
                }
                var prop = new DTORelationProperty {
                    AccessModifier = AccessModifier.Public,
                    SetAccessModifier = AccessModifier.Public,
                    GetAccessModifier = AccessModifier.Public,
                    Name = relation.DTOPrincipalNavigationPropertyName,
                    Type = relation.GetDTOType()
                };
                prop.Documentation = new DocumentationInfo();
                prop.Documentation.AddFragment<SummaryFragment>(relation.GetDocumentation(), false);
                prop.Attributes.Add("DataMember");
                // IsExternal and DTORelatedNamespace are copied onto the property so that
                // BuildClass can decide which usings to add.
                prop.IsExternal = relation.IsExternal;
                prop.DTORelatedNamespace = relation.RelatedDTO.GetNamespace();
                yield return prop;
            }
            
        }
        /// <summary>
        /// Used as the Where predicate in Generate; it returns true for any descriptor the marker
        /// does not report as marked.
        /// </summary>
        private bool IsNotYetGenerated(IDTODescriptor dtoDescriptor) {
            return !this._marker.IsMarked(dtoDescriptor);
        }
    }
}
