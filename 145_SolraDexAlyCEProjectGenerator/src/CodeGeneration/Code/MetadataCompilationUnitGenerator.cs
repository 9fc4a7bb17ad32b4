/*
 * Generates the metadata controller source for a controller and its DTO. The file name and the
 * class name are both the controller name with "Controller" removed, followed by
 * MetadataController. The class derives from the descriptor's base metadata class, closed over the
 * DTO type. Its single public constructor takes a Swagger model catalog, a tag catalog and a
 * connection string searcher. It passes to the base constructor a new instance of the controller
 * built with true, followed by those three parameters in order.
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

    #region Metadata Compilation Unit Generator

    public class MetadataCompilationUnitGenerator : ICompilationUnitGenerator
    {
        private readonly IControllerDescriptor _controllerDescriptor;
        private readonly IDTODescriptor _dtoDescriptor;
        private readonly IFileSystemStructure _fileSystemStructure;

        #region Ctor

        public MetadataCompilationUnitGenerator(IControllerDescriptor controllerDescriptor, IDTODescriptor dtoDescriptor, IFileSystemStructure fileSystemStructure)
        {
            if (controllerDescriptor == null)
            {
                throw new ArgumentNullException("controllerDescriptor");
            }

            if (dtoDescriptor == null)
            {
                throw new ArgumentNullException("dtoDescriptor");
            }

            if (fileSystemStructure == null)
            {
                throw new ArgumentNullException("fileSystemStructure");
            }

            _controllerDescriptor = controllerDescriptor;
            _dtoDescriptor = dtoDescriptor;
            _fileSystemStructure = fileSystemStructure;
        }

        #endregion

        #region API

        public IEnumerable<CompilationUnit> Generate()
        {
            var compilationUnit = new CompilationUnit();

            var entityLocation = _fileSystemStructure.GetLocationFor(SourceType.Metadata);
            // Replace removes every occurrence of Controller. For example, OrderController becomes
            // Order, which gives the name OrderMetadataController and the file
            // OrderMetadataController.cs.
            var typenameWithoutController = _controllerDescriptor.ControllerName.Replace("Controller", string.Empty);
            var fileName = string.Format("{0}MetadataController", typenameWithoutController);
            compilationUnit.FileName = Path.Combine(entityLocation, string.Format("{0}.{1}", fileName, "cs"));

            compilationUnit.Namespace = _controllerDescriptor.GetNamespaceMetadata();

            foreach (var usingElement in ApplicationOptions.Component.MetadataSettings.MetadataUsings)
            {
                compilationUnit.Usings.Add(usingElement.Name);
            }

            // The controller and DTO namespaces are added so the generated code can name
            // OrderController and the DTO type without qualifying them.
            compilationUnit.Usings.Add(_controllerDescriptor.GetNamespace());
            compilationUnit.Usings.Add(_dtoDescriptor.GetNamespace());

            var classInfo = new ClassInfo
            {
                IsStatic = false,
                AccessModifier = AccessModifier.Public,
                IsPartial = true,
                IsCustom = false,
                Name = fileName,
                BaseClass = string.Format("{0}<{1}>", _controllerDescriptor.GetBaseMetadataClassAsString(), _dtoDescriptor.DTOName)
            };

            var ctorInfo = new ConstructorInfo
            {
                AccessModifier = AccessModifier.Public,
                IsBaseConstructorCalled = true
            };

            var modelCatalogInfo = new Parameter
            {
                Name = "modelCatalog",
                Type = "ISwaggerModelCatalog"
            };

            ctorInfo.Parameters.Add(modelCatalogInfo);

            var tagCatalogInfo = new Parameter
            {
                Name = "tagCatalog",
                Type = "ISwaggerTagCatalog"
            };

            ctorInfo.Parameters.Add(tagCatalogInfo);

            var connectionStringSearcher = new Parameter()
            {
                Name = "searcher",
                Type = "IConnectionStringSearcher"
            };

            ctorInfo.Parameters.Add(connectionStringSearcher);

            // This Parameter has an expression as its Name and an empty Type, so it is emitted as
            // a raw argument such as new OrderController(true). It is added first because the base
            // constructor arguments are positional.
            ctorInfo.PassToBaseConstructor.Add(new Parameter()
            {
                Name = string.Format("new {0}(true)", _controllerDescriptor.ControllerName),
                Type = string.Empty
            });
            
            // The same Parameter objects that were added to the constructor's own list are reused
            // here, so each forwarded name matches a declared constructor parameter.
            ctorInfo.PassToBaseConstructor.Add(modelCatalogInfo);
            ctorInfo.PassToBaseConstructor.Add(tagCatalogInfo);
            ctorInfo.PassToBaseConstructor.Add(connectionStringSearcher);

            classInfo.AddCtorInfo(ctorInfo);

            compilationUnit.AddClass(classInfo);

            return new[] { compilationUnit };
        }

        #endregion
    }

    #endregion
}
