/*
 * Generates source files for business objects and Web API controllers. It picks compilation-unit
 * generators from the descriptor data and passes each to the inherited GenerateCode, which renders
 * every unit the generator yields into that unit's own file. GenerateServerSources runs fixed
 * steps in order: parameter info, entity and biz interfaces go under the given location, then biz
 * and DAL sources go under a location made by inserting "Biz." after "Alyante.". Web API
 * generation walks from the controller to its manager and then to the manager's DTO, and the DTO
 * step's DTONotYedGenerated result feeds the profile step. The three marker fields live as long as
 * the instance and are passed to the entity, biz and DTO generators it creates.
 */
using System;
using System.IO;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.MetaData.Descriptors.Services;
using SolraDex.AlyCE.ProjectGenerator.CodeGeneration.Code;
using SolraDex.AlyCE.ProjectGenerator.CodeGeneration.Markers;
using SolraDex.AlyCE.ProjectGenerator.IO;
using SolraDex.AlyCE.ProjectGenerator.Model;
using SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Entities;
using SolraDex.AlyCE.ProjectGenerator.Model.Context;
using SolraDex.AlyCE.ProjectGenerator.Model.Dependency;
using SolraDex.AlyCE.ProjectGenerator.Output;
using SolraDex.AlyCE.ProjectGenerator.Templates;
using SolraDex.AlyCE.ProjectGenerator.Utils;
using SolraDex.AlyCE.Shared;

namespace SolraDex.AlyCE.ProjectGenerator.CodeGeneration.Generators
{
    internal sealed class ComponentGenerator : TemplateGeneratorBase
    {
        /// <summary>
        /// Created once per instance and passed to every BizCompilationUnitGenerator this instance
        /// builds, so any state it holds spans all biz objects generated through it.
        /// </summary>
        private readonly IMarker<IBizDescriptor> _serverBizMarker = new BizMarker();

        private readonly IMarker<IEntityDescriptor> _serverEntitymarker = new EntityMarker();

        private readonly IMarker<IDTODescriptor> _dtoMarker = new DTOMarker();

        /// <summary>
        /// Reads the output manager and deletion strategy from GenerationContext.Current once, at
        /// construction, so the context must be set before a ComponentGenerator is created, and
        /// later changes to it do not reach this instance.
        /// </summary>
        public ComponentGenerator()
            : base(GenerationContext.Current.OutputManager, GenerationContext.Current.FileDeletionStrategy)
        {
        }

        public void GenerateServerSources(BizHolder obj, IFileSystemStructure fileSystemStructure)
        {
            if (fileSystemStructure == null) throw new ArgumentNullException("fileSystemStructure");

            IBizDescriptor bizDescriptor = obj.Biz;


            // These first three steps write under fileSystemStructure as given; only the biz and
            // DAL output below moves to the derived location.
            InternalGenerateServerSources(SourceType.ServerObjectParamInfo, obj, fileSystemStructure);
            InternalGenerateServerSources(SourceType.Entity, obj, fileSystemStructure);
            InternalGenerateServerSources(SourceType.BizInterfaces, obj, fileSystemStructure);

            // String.Replace is case-sensitive and replaces every occurrence, so "Alyante.Sales"
            // becomes "Alyante.Biz.Sales"; a base location without "Alyante." comes back
            // unchanged, and biz and DAL files then land in the same place as the sources above.
            var bizFileSystemStructure = fileSystemStructure.BaseLocation.Replace("Alyante.", "Alyante.Biz.");
            // Reuses the original mapping fragments, so only the base location differs from the
            // input structure.
            IFileSystemStructure dirStructure = new FileSystemStructure(bizFileSystemStructure, fileSystemStructure.MappingFragments);
            // Both branches reach GenerateServerBiz with the same arguments in
            // InternalGenerateServerSources, so the source type chosen here changes only what the
            // debug messages name.
            if (bizDescriptor.EmbeddedBizType != EmbeddedBizTypeEnum.LongOperation)
                InternalGenerateServerSources(SourceType.ServerBiz, obj, dirStructure);
            else
                InternalGenerateServerSources(SourceType.LongOperationBizServer, obj, dirStructure);

            // This checks the DAL descriptor's own embedded type, independent of the biz type, and
            // both source types end in GenerateDal.
            if (bizDescriptor.DalDescriptor.EmbeddedDalType == EmbeddedDalTypeEnum.LongOperation)
                InternalGenerateServerSources(SourceType.LongOperationDal, obj, dirStructure);
            else
                InternalGenerateServerSources(SourceType.Dal, obj, dirStructure);
        }


        /// <summary>
        /// Controller, manager, metadata, DTO and profile units are written in that order; the
        /// profile step reads DTONotYedGenerated from the DTO generator only after GenerateCode has
        /// run it.
        /// </summary>
        public void GenerateWebApiSources(IControllerDescriptor controllerDescriptor, IFileSystemStructure fileSystemStructure)
        {
            if (controllerDescriptor == null) throw new ArgumentNullException("controllerDescriptor");
            if (fileSystemStructure == null) throw new ArgumentNullException("fileSystemStructure");

            // The controller file is written before the manager and DTO are checked, so a missing
            // manager or DTO still leaves the controller file on disk when the
            // InvalidOperationException is thrown.
            GenerateCode(new ControllerCompilationUnitGenerator(controllerDescriptor, fileSystemStructure));
            
            IManagerDescriptor managerDescriptor = controllerDescriptor.ManagerDescriptor;
            Check.ThrowIf<InvalidOperationException>(managerDescriptor == null, string.Format("Expected not null IManagerDescriptor of IControllerDescriptor {0}", controllerDescriptor));
            IDTODescriptor dtoDescriptor = managerDescriptor.DTODescriptor;
            Check.ThrowIf<InvalidOperationException>(dtoDescriptor == null, string.Format("Expected not null IDTODescriptor of IManagerDescriptor {0}", managerDescriptor));
            // The manager generator gets the DTO's Entity, so the manager and the DTO are built
            // from the same entity descriptor.
            GenerateCode(new ManagerCompilationUnitGenerator(managerDescriptor, fileSystemStructure, dtoDescriptor.Entity));
            GenerateCode(new MetadataCompilationUnitGenerator(controllerDescriptor, dtoDescriptor, fileSystemStructure));

            // DTO units go one level below the base location, e.g. "Api.Sales" becomes
            // "Api.Sales.DTO", while the profile, metadata and manager units keep the original
            // location.
            string dtoFileSystemStructureBaseLocation = fileSystemStructure.BaseLocation + ".DTO";
            IFileSystemStructure dtoFileSystemStructure = new FileSystemStructure(dtoFileSystemStructureBaseLocation, fileSystemStructure.MappingFragments);
            var dtoGenerator = new DTOCompilationUnitGenerator(_dtoMarker, dtoDescriptor, dtoFileSystemStructure);
            GenerateCode(dtoGenerator);
            GenerateCode(new ProfileCompilationUnitGenerator(dtoGenerator.DTONotYedGenerated, fileSystemStructure));

        }

        /// <summary>
        /// An empty assembly name is rejected the same way as null; the controller registration
        /// file is written before the manager registration unit.
        /// </summary>
        public void GenerateWebApiRegistration(string webApiAssemblyName, IFileSystemStructure fileSystemStructure)
        {
            if (string.IsNullOrEmpty(webApiAssemblyName)) throw new ArgumentNullException("webApiAssemblyName");
            if (fileSystemStructure == null) throw new ArgumentNullException("fileSystemStructure");

            GenerateRegistrationController(fileSystemStructure);
            GenerateCode(new ManagerRegistrationCompilationUnitGenerator(webApiAssemblyName, fileSystemStructure));
        }

        private void GenerateRegistrationController(IFileSystemStructure fileSystemStructure)
        {
            // The target is Registration.cs inside the location returned for
            // SourceType.Controller, and the text is written through the UTF-8 overload of
            // TransformTemplate.
            string fileName = Path.Combine(fileSystemStructure.GetLocationFor(SourceType.Controller), string.Format("Registration.{0}", "cs"));

            var controllerRegistrationTemplate = new AssemblyInfoControllerRegistrationTemplate();
            var transformTemplateAction = new TransformTemplateAction(controllerRegistrationTemplate.TransformText);

            TransformTemplate(transformTemplateAction, fileName);
        }

        /// <summary>
        /// Only ProjectType.Server produces output: two test units, one for ServerBiz and one for
        /// Entity, for each object that is not a long operation. WebApi and any other value write
        /// nothing.
        /// </summary>
        public void GenerateUnitTestSourceFor(ComponentNode component, IFileSystemStructure fileSystemStructure, ProjectType bizType)
        {
            if (component == null) throw new ArgumentNullException("component");
            if (fileSystemStructure == null) throw new ArgumentNullException("fileSystemStructure");

            switch (bizType)
            {
                case ProjectType.Server:
                    foreach (BizHolder bh in component.Objects)
                    {
                        IBizDescriptor bizDescriptor = bh.Biz;
                        // continue skips only this object, so no tests are generated for it
                        // while objects listed after it are still handled.
                        if (bizDescriptor.EmbeddedBizType == EmbeddedBizTypeEnum.LongOperation)
                            continue;
                        GenerateCode(new UnitTestServerCompilationUnitGenerator(bizDescriptor, fileSystemStructure, SourceType.ServerBiz));
                        GenerateCode(new UnitTestServerCompilationUnitGenerator(bizDescriptor, fileSystemStructure, SourceType.Entity));
                    }
                    break;
                case ProjectType.WebApi:
                    break;
            }
        }

        /// <summary>
        /// Maps one source type to its generator and brackets the work with Debug-level start and
        /// completion messages; a type without a case, such as Controller, throws
        /// ArgumentOutOfRangeException after the start message, and a failing generator leaves the
        /// completion message unlogged.
        /// </summary>
        private void InternalGenerateServerSources(SourceType sourceType, BizHolder obj, IFileSystemStructure fileSystemStructure)
        {
            OutputManager.Inform(string.Format("Start {0} generation", sourceType), PriorityLevel.Debug);

            IBizDescriptor bizDescriptor = obj.Biz;

            switch (sourceType)
            {
                case SourceType.ServerBiz:
                case SourceType.LongOperationBizServer:
                    GenerateServerBiz(bizDescriptor, fileSystemStructure);
                    break;
                case SourceType.Dal:
                case SourceType.LongOperationDal:
                    GenerateDal(bizDescriptor, fileSystemStructure);
                    break;
                case SourceType.Entity:
                    // Entity generation starts from the biz object's EntityRoot and renders with
                    // EntityTemplate instead of the default compilation-unit template.
                    GenerateDomainModel(bizDescriptor.EntityRoot, fileSystemStructure, _serverEntitymarker);
                    break;
                case SourceType.BizInterfaces:
                    GenerateBizInterface(bizDescriptor, fileSystemStructure);
                    break;
                case SourceType.ServerObjectParamInfo:
                    {
                        // The project type is fixed to Server because this dispatcher serves only
                        // the server source types.
                        GenerateObjectParamInfo(bizDescriptor, ProjectType.Server, fileSystemStructure);
                    }
                    break;
                default:
                    throw new ArgumentOutOfRangeException("sourceType");
            }

            OutputManager.Inform(string.Format("Completed {0} generation", sourceType), PriorityLevel.Debug);
        }


        /// <summary>
        ///     Сгенерировать доменные модели
        /// </summary>
        private void GenerateDomainModel(IEntityDescriptor entityDescriptor, IFileSystemStructure fileSystemStructure, IMarker<IEntityDescriptor> entityMarker)
        {
            GenerateCode(new EntityCompilationUnitGenerator(entityMarker, entityDescriptor, fileSystemStructure), cu => new EntityTemplate(cu));
        }

        /// <summary>
        ///     Сгенерировать интерфейс бизнес-объекта
        /// </summary>
        private void GenerateBizInterface(IBizDescriptor bizDescriptor, IFileSystemStructure fileSystemStructure)
        {
            GenerateCode(new BizInterfaceCompilationUnitGenerator(bizDescriptor, fileSystemStructure));
        }

        private void GenerateObjectParamInfo(IBizDescriptor bizDescriptor, ProjectType bizType, IFileSystemStructure fileSystemStructure)
        {
            // Parameter info units are also rendered with EntityTemplate, the same template used
            // for domain entities.
            GenerateCode(new ObjectParamInfoCompilationUnitGenerator(bizDescriptor, bizType, fileSystemStructure), cu => new EntityTemplate(cu));
        }

        private void GenerateDal(IBizDescriptor bizDescriptor, IFileSystemStructure fileSystemStructure)
        {
            GenerateCode(new DalCompilationUnitGenerator(bizDescriptor, fileSystemStructure));
        }

        /// <summary>
        /// Writes the indicator units for one range name and project type; rangeNme is passed on
        /// unchecked.
        /// </summary>
        internal void GenerateSourcesForIndicator(string rangeNme, IFileSystemStructure dirStructure, ProjectType projectType)
        {
            GenerateCode(new IndicatorsCompilationUnitGenerator(rangeNme, dirStructure, projectType));
        }

        private void GenerateServerBiz(IBizDescriptor bizDescriptor, IFileSystemStructure fileSystemStructure)
        {
            GenerateCode(new BizCompilationUnitGenerator(_serverBizMarker, bizDescriptor, ProjectType.Server, fileSystemStructure));
        }
    }
}
