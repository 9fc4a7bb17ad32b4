/*
 * Generates server and Web API projects for each component in a dependency graph built from
 * metadata. Execute wraps CreateProjects in an execution-context scope. CreateProjects walks the
 * graph's vertices, filters them by customization level and collects each component's outgoing
 * dependency edges. It passes those references to CreateServerProjectInternal and
 * CreateWebApiProjectInternal according to the ProjectType flags. Both builders create folder
 * trees, emit sources through one shared ComponentGenerator, write assembly info through
 * GenerateAssemblyInfo, seed a sibling .Tests project only when its folder holds no files, and
 * finish with a solution from the lazily created solution generator. Options, output and
 * workspaces come from the ambient GenerationContext.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Threading;
using SolraDex.AlyCE.Common;
using SolraDex.AlyCE.DeveloperSettings;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.MetaData.Descriptors.Services;
using SolraDex.AlyCE.MetaData.DescriptorsProvider;
using SolraDex.AlyCE.Protocol;
using SolraDex.AlyCE.Shared;
using SolraDex.AlyCE.ProjectGenerator.CodeGeneration.Generators;
using SolraDex.AlyCE.ProjectGenerator.CodeGeneration.Solution;
using SolraDex.AlyCE.ProjectGenerator.Config;
using SolraDex.AlyCE.ProjectGenerator.Extension;
using SolraDex.AlyCE.ProjectGenerator.Model;
using SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration;
using SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Solutions;
using SolraDex.AlyCE.ProjectGenerator.Model.Context;
using SolraDex.AlyCE.ProjectGenerator.Model.Dependency;
using SolraDex.AlyCE.ProjectGenerator.Output;
using SolraDex.AlyCE.ProjectGenerator.Services;
using SolraDex.AlyCE.ProjectGenerator.Utils;
using SolraDex.AlyCE.ProjectGenerator.IO;


namespace SolraDex.AlyCE.ProjectGenerator.Tasks
{
    internal sealed class ApplicationGenerationTask : ITask
    {
        private static readonly string KeyCrypt = "<crypt-key>";

        /// <summary>
        /// The solution generator is built on the first read of SolutionGenerator, so a run that
        /// never reaches solution generation never constructs it; Lazy's default mode builds it at
        /// most once even across threads.
        /// </summary>
        private readonly Lazy<BaseSolutionGenerator> _lazySolutionGen;
        /// <summary>
        /// One source generator instance is reused for every component, object, indicator,
        /// controller and test source this task produces.
        /// </summary>
        private readonly ComponentGenerator _sourceGenerator;

        internal ApplicationGenerationTask()
        {
            _lazySolutionGen = new Lazy<BaseSolutionGenerator>(() => new ComponentsSolutionGenerator());
            _sourceGenerator = new ComponentGenerator();
        }

        /// <summary>
        /// Read afresh on every access, so each use sees whatever GenerationContext.Current holds
        /// at that moment rather than a value captured at construction.
        /// </summary>
        private static GenerationContext Context
        {
            get { return GenerationContext.Current; }
        }

        public void Execute(CancellationToken cancellationToken)
        {
            // Disposing the incrementer at the end of the using block closes the execution-context
            // scope even when CreateProjects throws, including on cancellation.
            using (new ExecutionContextIncrementer(true, Model.ExecutionContext.BeforeApplicationGeneration))
            {
                CreateProjects(Context.Options.CodeGenerationOptions.ProjectType, cancellationToken);
            }
        }

        public BaseSolutionGenerator SolutionGenerator
        {
            get { return _lazySolutionGen.Value; }
        }

        /// <summary>
        /// The dependency graph is built before anything is written, and output folders and
        /// configuration are checked before the generation scope opens. Per component, server
        /// generation runs before Web API generation when both flags are set.
        /// </summary>
        private void CreateProjects(ProjectType projectType, CancellationToken cancellationToken)
        {
            ProjectDependencyGraph<ComponentNode> graph;
            using (new WatchTimer(Context.OutputManager, "Start analyzing component dependencies.....", "Analyzing component dependencies completed, elapsed {0}.....", PriorityLevel.Info, PriorityLevel.Info))
                graph = MetaDataService.BuildComponentDependencyTree(Context.Options.CodeGenerationOptions.ComponentName);


            // Creates the bin target directories for the requested project types up front, so
            // later generation can assume they exist.
            VerifyBinOutputFoldersExists(projectType);

            ToolConfiguration config = DeveloperUtility.LoadToolConfiguration();
            // A missing tool configuration stops the run here, before any code is generated.
            Check.ThrowIf<InvalidOperationException>(config == null);
            Context.OutputManager.Inform(config.ToString(), PriorityLevel.Info);


            using (new PremakeHelper(ApplicationOptions.GetPath(ApplicationOptions.Component.OutputDir)))
            {
                using (new WatchTimer(Context.OutputManager, "Start code generation....", "Code generation completed in {0}...", PriorityLevel.Info, PriorityLevel.Info))
                {
                    // Components are processed in the graph's vertex order. Any ordering between
                    // dependent components comes from the graph itself, not from this loop.
                    foreach (var componentNode in graph.Vertices)
                    {
                        var comp = DescriptorProvider.Instance.ReadComponentDescriptor(componentNode.ComponentName);

                        // With customization filtering on, only components whose level equals the
                        // configured one are generated. For example, with the configured level at
                        // 2, a component at level 1 is skipped entirely, for both server and Web
                        // API.
                        if (config.EnableCustomizationLevel && comp.CustomizationLevel != config.CustomizationLevel) continue;

                        // Edges whose source is this node point to the components it depends on.
                        // Their targets become the references added to the generated projects.
                        var componentRef = graph.Edges.Where(e => Equals(e.Source, componentNode))
                                                      .Select(e => e.Target)
                                                      .ToArray();

                        if (projectType.HasFlag(ProjectType.Server))
                        {
                            // Deferred LINQ query: the server assembly names are computed only
                            // when the solution generator enumerates the references.
                            var serverReferences = componentRef.Select(component => component.GetAssemblyName(ProjectType.Server));
                            CreateServerProjectInternal(componentNode, serverReferences, ProjectType.Server);
                        }

                        if (projectType.HasFlag(ProjectType.WebApi))
                        {
                            //Only for component with controller
                            var haveControllers = componentRef.Select(component => component.GetAssemblyName(ProjectType.WebApi))
                                                              .Where(HaveControllers);

                            var serverReferences = componentRef.Select(component => component.GetAssemblyName(ProjectType.Server));
                            CreateWebApiProjectInternal(componentNode, serverReferences, haveControllers, ProjectType.WebApi);
                        }

                        // Checked once per component after its projects are finished, so
                        // cancellation never interrupts a component halfway; the next one simply
                        // does not start.
                        cancellationToken.ThrowIfCancellationRequested();
                    }
                }
            }

            // Reached only when the loop completes. A cancellation or exception leaves the graph
            // and the metadata data access as they were.
            graph.Clear();
            MetaDataService.ResetDal();
        }

        /// <summary>
        /// Derives a component name from the last dotted segment of the assembly name. "X.Y.Sales"
        /// yields "Sales"; a name with no dot gives LastIndexOf -1, so the whole string is used.
        /// Null, empty, or no controller names all return false.
        /// </summary>
        private bool HaveControllers(string dtoReference)
        {
            if (string.IsNullOrEmpty(dtoReference)) return false;
            string componetName = dtoReference.Substring(dtoReference.LastIndexOf(".") + 1);
            var listController = DescriptorProvider.Instance.ReadControllerDescriptorNamesByComponent(componetName);
            return listController != null && listController.Any();
        }

        /// <summary>
        /// Resolves each configured target directory to a full path and creates it only when
        /// missing; project types not flagged are left untouched.
        /// </summary>
        private static void VerifyBinOutputFoldersExists(ProjectType projectType)
        {
            if (projectType.HasFlag(ProjectType.Server))
            {
                string targetDir = ApplicationOptions.Component.ServerProjectSetting.TargetDirectory;
                string fullTargetDir = ApplicationOptions.GetPath(targetDir);
                if (!fullTargetDir.ExistLocation()) fullTargetDir.CreateDir();
            }
            if (projectType.HasFlag(ProjectType.WebApi))
            {
                string targetDir = ApplicationOptions.Component.WebApiProjectSetting.TargetDirectory;
                string fullTargetDir = ApplicationOptions.GetPath(targetDir);
                if (!fullTargetDir.ExistLocation()) fullTargetDir.CreateDir();
            }
        }

        private void CreateServerProjectInternal(ComponentNode component, IEnumerable<string> references, ProjectType projectType)
        {
            // Guards against being called for any project type other than Server.
            Check.ThrowIf<ArgumentOutOfRangeException>(projectType != ProjectType.Server, "Specify Server Type");

            Context.OutputManager.Inform(string.Format("Start generation of component {0} type {1}", component.ComponentName, projectType), PriorityLevel.Info);

            string assemblyName = component.GetAssemblyName(projectType);
            IFileSystemStructure appStructure = PathResolver.GetAppDirectoryStructureForComponent(component, projectType);

            // The component's directory tree is created only if it does not already exist, so
            // reruns reuse existing folders.
            if (!FileUtils.ExistDirectoryTree(appStructure))
                FileUtils.BuildDirectoryTree(appStructure);

            bool hasObjects = false;
            bool hasLongOperation = false;
            bool isBizDefTrue = false;
            string bizAssemblyName = null;

            // The loop records three facts for later steps: whether any non-custom object was
            // generated, whether any is a long operation, and the activation assembly of the first
            // standard object.
            foreach (BizHolder biz in component.Objects)
            {
                IBizDescriptor bizDesc = biz.Biz;

                // Custom objects get no generated sources and do not count toward hasObjects, so a
                // component whose objects are all custom ends up with no solution.
                if (bizDesc.EmbeddedBizType == EmbeddedBizTypeEnum.Custom) continue;

                Context.OutputManager.Inform(string.Format("Start sources generation for BIZ {0} type {1}", bizDesc.BizName, projectType), PriorityLevel.Debug);

                _sourceGenerator.GenerateServerSources(biz, appStructure);

                Context.OutputManager.Inform(string.Format("Completed sources generation for BIZ {0} type {1}", bizDesc.BizName, projectType), PriorityLevel.Debug);

                hasObjects = true;

                if (!hasLongOperation && bizDesc.EmbeddedBizType == EmbeddedBizTypeEnum.LongOperation)
                    hasLongOperation = true;

                if (!isBizDefTrue && bizDesc.EmbeddedBizType == EmbeddedBizTypeEnum.Standard)
                {
                    isBizDefTrue = true;
                    // Only the first standard object sets the assembly name; later standard
                    // objects cannot change it because isBizDefTrue is already true.
                    bizAssemblyName = bizDesc.TypeInfoDescriptor.Activation.AssemblyName;
                }
            }

            // Always true in this method after the guard above, so indicators are generated on
            // every server run.
            if (projectType == ProjectType.Server)
            {
                Context.OutputManager.Inform(string.Format("Start sources generation for indicators for propject type {0} in component {1}", projectType, component.ComponentName), PriorityLevel.Debug);
                foreach (var indicatorType in MetaDataService.GetAllIndicators())
                {
                    RangeValueCollection rangedValues = MetaDataService.GetIndicatorsByType(indicatorType);

                    // An indicator belongs to this component only when its range collection names
                    // the component exactly, compared ordinally and case-sensitively.
                    if (string.Equals(component.ComponentName, rangedValues.ComponentName))
                        _sourceGenerator.GenerateSourcesForIndicator(indicatorType, appStructure, projectType);
                }
                Context.OutputManager.Inform(string.Format("Completed sources generation for indicators for propject type {0} in component {1}", projectType, component.ComponentName), PriorityLevel.Debug);
            }

            GenerateAssemblyInfo(assemblyName, appStructure);

            if (isBizDefTrue)
            {
                Debug.Assert(bizAssemblyName != null, "bizAssemblyName != null");
                // The assembly info for the standard objects goes to a sibling location. The
                // prefix in the base location is rewritten to insert a Biz segment, and
                // string.Replace rewrites every occurrence of that prefix, not just the first.
                var baseLocation = appStructure.BaseLocation.Replace("Alyante.", "Alyante.Biz.");
                var bizStructure = new FileSystemStructure(baseLocation, appStructure.MappingFragments);
                GenerateAssemblyInfo(bizAssemblyName, bizStructure);
            }

            ComponentReferenceType componentRef;
            // Long operation plus a standard object gives Both, long operation alone gives
            // LongOperation, and every other case gives Standard, including a component with no
            // generated objects.
            if (hasLongOperation && isBizDefTrue)
            {
                componentRef = ComponentReferenceType.Both;
            }
            else if (hasLongOperation)
            {
                componentRef = ComponentReferenceType.LongOperation;
            }
            else
            {
                componentRef = ComponentReferenceType.Standard;

            }
            // The server test project sits beside the component folder with a ".Tests" suffix and
            // maps only business and entity sources.
            IFileSystemStructure testStructure = new FileSystemStructure(appStructure.BaseLocation + ".Tests",
                                                                         new List<ISourceMappingFragment>
                                                                                 {
                                                                                     new SourceMappingFragment(SourceType.ServerBiz, "Biz"),
                                                                                     new SourceMappingFragment(SourceType.Entity, "DomainModel")
                                                                                 });

            if (!FileUtils.ExistDirectoryTree(testStructure))
                FileUtils.BuildDirectoryTree(testStructure);

            // Directory.GetFiles without options lists only files directly in the base folder.
            // Tests are therefore generated only while that folder holds no top-level files, and
            // existing test code is never overwritten.
            if (!Directory.GetFiles(testStructure.BaseLocation).Any())
            {
                Context.OutputManager.Inform("Start sources generation for BIZ unit tests ", PriorityLevel.Debug);
                _sourceGenerator.GenerateUnitTestSourceFor(component, testStructure, ProjectType.Server);
                Context.OutputManager.Inform("Completed sources generation for BIZ unit tests", PriorityLevel.Debug);
            }

            // Without any generated object no solution or project file is written, though assembly
            // info and test scaffolding above may already exist.
            if (hasObjects)
            {
                Context.OutputManager.Inform(string.Format("Start Server .sln & .csproj generation for Component {0} type {1}", component.ComponentName, projectType), PriorityLevel.Debug);

                SolutionGenerator.GenerateSolution(appStructure,
                                                    projectType,
                                                    new SolutionGenParameter(component.ComponentName,
                                                                             assemblyName,
                                                                             references,
                                                                             componentRef));

                Context.OutputManager.Inform(string.Format("Completed Server .sln & .csproj generation for Component {0} type {1}", component.ComponentName, projectType), PriorityLevel.Debug);
            }

            // Every *.cs, *.sln and *.csproj file under the mapped paths is queued, including ones
            // that were already there. Distinct removes paths reached through more than one
            // mapping. Generation waits for the pending adds, so they are in place before it
            // moves on.
            if (!Context.Options.SourceControlOptions.DisableTfsIntegration)
            {
                // Finds all source, solution and project files under each mapped path of the
                // component structure.
                IEnumerable<string> files = appStructure.GetPaths().SelectMany(p => FileUtils.GetFiles(p, false, "*.cs|*.sln|*.csproj"));
                TfsService.AddPendingAsync(Context.Workspaces.ApplicationWorkspace, files.Distinct().ToArray(), false).Wait();
            }
        }

        /// <summary>
        /// Returns before touching the disk when the component has no controllers. Otherwise it
        /// emits controller sources, registration, assembly info for the main and DTO locations,
        /// test scaffolding and the solution. Unlike the server path, it queues no files for source
        /// control.
        /// </summary>
        private void CreateWebApiProjectInternal(ComponentNode component, IEnumerable<string> alyanteReferences, IEnumerable<string> dtoReferences, ProjectType projectType)
        {
            Check.ThrowIf<ArgumentOutOfRangeException>(projectType != ProjectType.WebApi, "Specify WebApi Type");
            var controllerNames = DescriptorProvider.Instance.ReadControllerDescriptorNamesByComponent(component.ComponentName);
            if (controllerNames == null || !controllerNames.Any()) return;

            Context.OutputManager.Inform(string.Format("Start generation of component {0} type {1}", component.ComponentName, projectType), PriorityLevel.Info);

            string webApiAssemblyName = component.GetAssemblyName(projectType);
            Debug.Assert(webApiAssemblyName != null, "webApiAssemblyName != null");

            IFileSystemStructure appStructure = PathResolver.GetAppDirectoryStructureForComponent(component, projectType);
            if (!FileUtils.ExistDirectoryTree(appStructure)) FileUtils.BuildDirectoryTree(appStructure);

            foreach (string name in controllerNames)
            {
                var controllerDescriptor = DescriptorProvider.Instance.ReadControllerDescriptor(name);
                // Controllers of type NotAdjunct are skipped with a debug message and get no
                // generated sources.
                if (controllerDescriptor.ControllerType == EmbeddedControllerTypeEnum.NotAdjunct)
                {
                    Context.OutputManager.Inform(string.Format("Skipped generation for controller {0} type {1}", name, projectType), PriorityLevel.Debug);
                    continue;
                }

                Context.OutputManager.Inform(string.Format("Start sources generation for Controller {0} type {1}", name, projectType), PriorityLevel.Debug);
                _sourceGenerator.GenerateWebApiSources(controllerDescriptor, appStructure);

                Context.OutputManager.Inform(string.Format("Completed sources generation for Controller {0} type {1}", name, projectType), PriorityLevel.Debug);

            }

            // Registration is generated once per component after all controller sources, using the
            // Web API assembly name.
            _sourceGenerator.GenerateWebApiRegistration(webApiAssemblyName, appStructure);

            List<string> additionalAssemblyInformations = new List<string>();
            // Exposes internals to the test assembly named by appending ".Tests" to the Web API
            // assembly name, matching the test folder built below.
            additionalAssemblyInformations.Add(string.Format("[assembly: InternalsVisibleTo(\"{0}.Tests\")]", webApiAssemblyName));

            GenerateAssemblyInfo(webApiAssemblyName, appStructure, additionalAssemblyInformations);
            string dtoLocation = appStructure.BaseLocation + ".DTO";
            IFileSystemStructure dtoStructure = new FileSystemStructure(dtoLocation, appStructure.MappingFragments);
            // The DTO folder reuses the main structure's mappings and receives assembly info under
            // the same Web API assembly name and with the same extra attributes.
            GenerateAssemblyInfo(webApiAssemblyName, dtoStructure, additionalAssemblyInformations);

            string testLocation = appStructure.BaseLocation + ".Tests";
            IFileSystemStructure testStructure = new FileSystemStructure(testLocation,
                                                                         new List<ISourceMappingFragment>
                                                                                 {
                                                                                     new SourceMappingFragment(SourceType.Controller, "Controller"),
                                                                                     new SourceMappingFragment(SourceType.Manager, "Manager")
                                                                                 });
            if (!FileUtils.ExistDirectoryTree(testStructure))
                FileUtils.BuildDirectoryTree(testStructure);
            // As on the server side, tests are generated only while the test base folder has no
            // top-level files.
            if (!Directory.GetFiles(testStructure.BaseLocation).Any())
            {
                Context.OutputManager.Inform("Start sources generation for WebApi unit tests ", PriorityLevel.Debug);
                _sourceGenerator.GenerateUnitTestSourceFor(component, testStructure, ProjectType.WebApi);
                Context.OutputManager.Inform("Completed sources generation for WebApi unit tests", PriorityLevel.Debug);
            }

            Context.OutputManager.Inform(string.Format("Start WebApi .sln & .csproj generation for Component {0} type {1}", component.ComponentName, projectType), PriorityLevel.Debug);

            // Copies the dependency references, or starts empty when none were given, and adds
            // this component's own server assembly. The Web API project thus always references its
            // server counterpart.
            List<string> nativeReferences = (alyanteReferences ?? new List<string>()).ToList();
            nativeReferences.Add(component.GetAssemblyName(ProjectType.Server));
            // The reference type is always Standard here, whatever objects the component holds.
            var solutionGenParameter = new WebApiSolutionGenParameter(component.ComponentName, webApiAssemblyName, nativeReferences, dtoReferences, ComponentReferenceType.Standard);
            SolutionGenerator.GenerateSolution(appStructure, projectType, solutionGenParameter);

            Context.OutputManager.Inform(string.Format("Completed WebApi .sln & .csproj generation for Component {0} type {1}", component.ComponentName, projectType), PriorityLevel.Debug);
        }

        /// <summary>
        /// Builds an AssemblyInfo for the given name at the structure's base location, appends any
        /// extra attribute lines in order, and lets AssemblyInfoGenerator write it. A null or empty
        /// name and a null structure are rejected with ArgumentNullException before anything is
        /// generated.
        /// </summary>
        private void GenerateAssemblyInfo(string assemblyName, IFileSystemStructure fileSystemStructure, IList<string> additionalAssemblyInformations = null)
        {
            if (string.IsNullOrEmpty(assemblyName)) throw new ArgumentNullException("assemblyName");
            if (fileSystemStructure == null) throw new ArgumentNullException("fileSystemStructure");

            var location = fileSystemStructure.BaseLocation;

            AssemblyInfo assemblyInfo = new AssemblyInfo(assemblyName, location);
            if (additionalAssemblyInformations != null)
                assemblyInfo.AdditionalAssemblyInformations.AddRange(additionalAssemblyInformations);

            AssemblyInfoGenerator assemblyInfoGenerator = new AssemblyInfoGenerator(assemblyInfo);
            assemblyInfoGenerator.Generate();
        }
    }
}
