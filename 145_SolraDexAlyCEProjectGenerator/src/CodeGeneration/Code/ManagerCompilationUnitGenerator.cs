/*
 * Generates the source file for a manager class. It produces one compilation unit at the manager
 * location, named after ManagerName with a cs extension, in the manager descriptor's namespace.
 * The usings are the configured manager usings, followed by the entity namespace and the
 * assembly's DTO namespace. The class comes from BuildManagerClass, which is internal and static
 * so it can be used without a generator instance. That class is a public partial class that
 * derives from the descriptor's base class and exposes the root entity name through a const field
 * and an overriding read-only property.
 */
namespace SolraDex.AlyCE.ProjectGenerator.CodeGeneration.Code
{
    #region using

    using System;
    using System.Collections.Generic;
    using System.IO;

    using SolraDex.AlyCE.MetaData.Descriptors;
    using SolraDex.AlyCE.MetaData.Descriptors.Services;
    using SolraDex.AlyCE.ProjectGenerator.Config;
    using SolraDex.AlyCE.ProjectGenerator.Extension.Metadata;
    using SolraDex.AlyCE.ProjectGenerator.Model;
    using SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Entities;

    #endregion

    #region Manager Compilation Unit Generator

    public sealed class ManagerCompilationUnitGenerator : ICompilationUnitGenerator
    {
        /// <summary>
        /// Both the declaration of the generated field and the property's return statement use this
        /// name, so the two always refer to the same member.
        /// </summary>
        internal static string RootEntityNameFieldName = "ManagerRootEntityName";

        private readonly IManagerDescriptor _managerDescriptor;
        private readonly IFileSystemStructure _fileSystemStructure;
        private readonly IEntityDescriptor _entityDescriptor;

        #region Ctor

        /// <summary>
        /// Each of the three descriptors is required, and a null one throws ArgumentNullException
        /// before any state is stored.
        /// </summary>
        public ManagerCompilationUnitGenerator(IManagerDescriptor managerDescriptor, IFileSystemStructure fileSystemStructure, IEntityDescriptor entityDescriptor)
        {
            if (managerDescriptor == null)
            {
                throw new ArgumentNullException("managerDescriptor");
            }

            if (fileSystemStructure == null)
            {
                throw new ArgumentNullException("fileSystemStructure");
            }

            if (entityDescriptor == null)
            {
                throw new ArgumentNullException("entityDescriptor");
            }

            _managerDescriptor = managerDescriptor;
            _fileSystemStructure = fileSystemStructure;
            _entityDescriptor = entityDescriptor;
        }

        #endregion

        #region API

        public IEnumerable<CompilationUnit> Generate()
        {
            var compilationUnit = new CompilationUnit();

            var entityLocation = _fileSystemStructure.GetLocationFor(SourceType.Manager);
            var fileName = _managerDescriptor.ManagerName;
            // For example, a ManagerName of OrderManager gives the path of the manager location
            // joined with OrderManager.cs.
            compilationUnit.FileName = Path.Combine(entityLocation, string.Format("{0}.{1}", fileName, "cs"));

            foreach (var managerUsing in ApplicationOptions.Component.ManagerSettings.ManagerUsings)
            {
                compilationUnit.Usings.Add(managerUsing.Name);
            }

            // Runs after the configured usings have been added, so the entity and DTO namespaces
            // come last in the using list.
            AddCustomUsing(compilationUnit);

            compilationUnit.Namespace = _managerDescriptor.GetNamespace();

            var managerInterface = BuildManagerClass(_managerDescriptor, _entityDescriptor);

            compilationUnit.AddClass(managerInterface);

            return new[] { compilationUnit };
        }

        private void AddCustomUsing(CompilationUnit unit)
        {
            if (unit == null)
            {
                throw new ArgumentNullException("unit");
            }

            var entityNamespace = _entityDescriptor.GetNamespace();
            unit.Usings.Add(entityNamespace);
            // For example, an assembly name of MyApp gives the using MyApp.DTO.
            unit.Usings.Add(_managerDescriptor.GetAssemblyName() + ".DTO");
        }

        internal static ClassInfo BuildManagerClass(IManagerDescriptor managerDescriptor, IEntityDescriptor entityDescriptor)
        {
            if (managerDescriptor == null)
            {
                throw new ArgumentNullException("managerDescriptor");
            }

            if (entityDescriptor == null)
            {
                throw new ArgumentNullException("entityDescriptor");
            }

            var classInfo = new ClassInfo
            {
                IsStatic = false,
                AccessModifier = AccessModifier.Public,
                IsPartial = true,
                IsCustom = false,
                Name = managerDescriptor.ManagerName,
                BaseClass = managerDescriptor.GetBaseClassAsString()
            };

            // The value is written as an expression, not a quoted string. An EntityName of Order
            // emits Order.Informations.EntityName, so the generated const compiles only if that
            // member is itself a constant.
            var rootEntityNameField = new FieldAssignmentInfo
            {
                AccessModifier = AccessModifier.Internal,
                IsConst = true,
                Name = RootEntityNameFieldName,
                Value = string.Format("{0}.Informations.EntityName", entityDescriptor.EntityName),
                Type = typeof(string).Name
            };

            classInfo.AddField(rootEntityNameField);

            // Because the property is marked override, the generated code compiles only if the
            // base class declares RootEntityName as virtual or abstract.
            var rootEntityNameProperty = new ReadonlyProperty
            {
                AccessModifier = AccessModifier.Public,
                IsOverride = true,
                Name = "RootEntityName",
                Type = typeof(string).Name
            };

            rootEntityNameProperty.ReturnStatements.Add(string.Format("return {0};", RootEntityNameFieldName));

            classInfo.AddProperty(rootEntityNameProperty);

            return classInfo;
        }

        #endregion
    }

    #endregion
}
