/*
 * Finds MSBuild project files under the requested search locations, turns each one into an
 * MsbuildProjectInfo, and links them into a dependency graph whose edges run from a project to
 * each project it references. BuildProjects walks that graph with ProjectBuildAlgorithm and builds
 * the projects one at a time in the order the algorithm reports them. VerifyCircularDependencies
 * does the same walk only to find cycles. Both entry points share one analysis step: ProjectReader
 * gets the output manager first and is reset once all project files have been read. Any cycles
 * found are collected and thrown as one CircularReferenceException before anything is built.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Text.RegularExpressions;
using System.Threading;
using Microsoft.Build.Evaluation;
using SolraDex.AlyCE.ProjectGenerator.Exceptions;
using SolraDex.AlyCE.ProjectGenerator.Extension;
using SolraDex.AlyCE.ProjectGenerator.IO;
using SolraDex.AlyCE.ProjectGenerator.Model.Dependency;
using SolraDex.AlyCE.ProjectGenerator.Model.MsBuild;
using SolraDex.AlyCE.ProjectGenerator.Output;
using SolraDex.AlyCE.ProjectGenerator.UnitTesting;
using SolraDex.AlyCE.ProjectGenerator.Utils;
using SolraDex.AlyCE.ProjectGenerator.Utils.Msbuild;

namespace SolraDex.AlyCE.ProjectGenerator.Services
{
    public static class BuildService
    {
        /// <summary>
        /// ParseProject compares this against the upper-cased ProjectTypeGuids property, so it must
        /// stay in upper case to be found.
        /// </summary>
        private const string TestProjectGuid = "3AC096D0-A1C2-E12C-1390-A8335801FDAB";

        /// <summary>
        /// All analysis, including the ProjectReader reset, is finished before the first build
        /// starts, and the value returned is BuildInternal's result.
        /// </summary>
        internal static bool BuildProjects(IOutputManager outputManager, ProjectBuildRequest buildRequest, Action<BuildProjectEventArgs> onBuild, CancellationToken cancellationToken)
        {
            ProjectReader.SetOutputManager(outputManager);
            ProjectDependencyGraph<MsbuildProjectInfo> dependencyGraph;
            var adapter = new TestFrameworkAdapter(outputManager);
            using (new WatchTimer(outputManager, "Start analyzing project dependencies....", "Analyzing project dependencies completed in {0}...", PriorityLevel.Info, PriorityLevel.Info))
            {
                var projectCollection = ScanDirectory(buildRequest.LocationInfo.SearchLocations.ToArray(), buildRequest.LocationInfo.SearchCriteria, buildRequest.BuildInfo);
                dependencyGraph = BuildDependencyGraph(projectCollection, buildRequest, adapter);
            }
            ProjectReader.Reset();
            using (new WatchTimer(outputManager, "Start building projects....", "Building projects completed in {0}...", PriorityLevel.Info, PriorityLevel.Info))
            {
                return BuildInternal(outputManager, dependencyGraph, buildRequest.BuildInfo, onBuild, cancellationToken);
            }
        }

        /// <summary>
        /// Runs the same scan and graph step as BuildProjects but builds nothing; it returns
        /// normally when there is no cycle and throws CircularReferenceException when there is one.
        /// </summary>
        internal static void VerifyCircularDependencies(IOutputManager outputManager, ProjectBuildRequest buildRequest, CancellationToken cancellationToken)
        {
            ProjectReader.SetOutputManager(outputManager);
            ProjectDependencyGraph<MsbuildProjectInfo> dependencyGraph;
            var adapter = new TestFrameworkAdapter(outputManager);
            using (new WatchTimer(outputManager, "Start analyzing project dependencies....", "Analyzing project dependencies completed in {0}...", PriorityLevel.Info, PriorityLevel.Info))
            {
                var projectCollection = ScanDirectory(buildRequest.LocationInfo.SearchLocations.ToArray(), buildRequest.LocationInfo.SearchCriteria, buildRequest.BuildInfo);
                dependencyGraph = BuildDependencyGraph(projectCollection, buildRequest, adapter);
            }
            ProjectReader.Reset();
            using (new WatchTimer(outputManager, "Start verify circular dependencies....", "Start verify circular dependencies completed in {0}...", PriorityLevel.Info, PriorityLevel.Info))
            {
                VerifyDependenciesInternal(dependencyGraph, cancellationToken);
            }
        }

        static void VerifyDependenciesInternal(ProjectDependencyGraph<MsbuildProjectInfo> dependencyGraph, CancellationToken cancellationToken)
        {
            cancellationToken.ThrowIfCancellationRequested();
            var algorithm = new ProjectBuildAlgorithm<MsbuildProjectInfo>(dependencyGraph);
            var exceptionMessages = new List<string>();
            // Each cycle edge the algorithm reports is collected rather than thrown at once, so a
            // single exception lists every cycle, one per line.
            var circularDependencyHandler = new QuikGraph.EdgeAction<MsbuildProjectInfo, QuikGraph.Edge<MsbuildProjectInfo>>(edge =>
            {
                var exceptionMessage = string.Format("Circular reference found between project {0} and {1}", edge.Source.Name, edge.Target.Name);
                exceptionMessages.Add(exceptionMessage);
            });

            algorithm.CircularDependency += circularDependencyHandler;
            algorithm.Compute();
            // The handler is detached before any throw, so the algorithm keeps no reference to the
            // local message list.
            algorithm.CircularDependency -= circularDependencyHandler;

            if (exceptionMessages.Any())
                throw new CircularReferenceException(string.Join(Environment.NewLine, exceptionMessages));
        }

        /// <summary>
        /// Orders the projects first, then builds them. The result starts true and is overwritten
        /// only while it is still true, so one failure makes it false for good while the remaining
        /// projects are still built and reported; for example, results true, false, true give
        /// false.
        /// </summary>
        static bool BuildInternal(IOutputManager outputManager, ProjectDependencyGraph<MsbuildProjectInfo> dependencyGraph, ProjectBuildInfo buildInfo, Action<BuildProjectEventArgs> onBuild, CancellationToken cancellationToken)
        {
            cancellationToken.ThrowIfCancellationRequested();
            var builder = new SolutionBuilder(outputManager);
            var algorithm = new ProjectBuildAlgorithm<MsbuildProjectInfo>(dependencyGraph);
            var exceptionMessages = new List<string>();
            var projectList = new LinkedList<MsbuildProjectInfo>();
            var buildResult = true;
            var circularDependencyHandler = new QuikGraph.EdgeAction<MsbuildProjectInfo, QuikGraph.Edge<MsbuildProjectInfo>>(edge =>
            {
                var exceptionMessage = string.Format("Circular reference found between project {0} and {1}", edge.Source.Name, edge.Target.Name);
                exceptionMessages.Add(exceptionMessage);
            });
            // NextNode fires once per project, in the order the algorithm visits them; projectList
            // keeps that order, and it becomes the build order.
            var nextNodeHandler = new QuikGraph.VertexAction<MsbuildProjectInfo>(vertex =>
            {
                projectList.AddLast(vertex);
            });

            algorithm.CircularDependency += circularDependencyHandler;
            algorithm.NextNode += nextNodeHandler;
            algorithm.Compute();
            algorithm.CircularDependency -= circularDependencyHandler;
            algorithm.NextNode -= nextNodeHandler;

            // Cycles are checked before the first build, so a graph that has a cycle builds
            // nothing.
            if (exceptionMessages.Any())
                throw new CircularReferenceException(string.Join(Environment.NewLine, exceptionMessages));

            foreach (var node in projectList)
            {
                // Each project is built with the requested configuration, platform and target plus
                // its own TargetName; the third and sixth arguments are fixed to false and null.
                var result = builder.Build(node.Location, new BuildParameter(buildInfo.Configuration, buildInfo.Platform,
                    false, buildInfo.Target, node.TargetName, null));

                onBuild(new BuildProjectEventArgs(node, result));
                if (buildResult)
                    buildResult = result.Successful;

                // Cancellation is checked only after a build and its onBuild callback, so a
                // project that has started is always finished and reported first.
                cancellationToken.ThrowIfCancellationRequested();
            }
            return buildResult;
        }

        /// <summary>
        /// Adds one vertex per distinct project Location and an edge from each project to every
        /// project it references. References are looked up among the scanned projects and then
        /// among those found under DependencySearchLocations. Those dependency locations are
        /// scanned here, so all of them must exist or ScanDirectory throws.
        /// </summary>
        static ProjectDependencyGraph<MsbuildProjectInfo> BuildDependencyGraph(MsbuildProjectInfoCollection projectCollection, ProjectBuildRequest buildRequest, TestFrameworkAdapter adapter)
        {
            var graph = new ProjectDependencyGraph<MsbuildProjectInfo>();
            var extProjects = ScanDirectory(buildRequest.LocationInfo.DependencySearchLocations.ToArray(), buildRequest.LocationInfo.SearchCriteria, buildRequest.BuildInfo);
            var externalDependencies = extProjects.Any();

            foreach (var projectInfo in projectCollection)
            {
                var info = projectInfo;
                if (!graph.ContainsVertex(v => v.Location == info.Location))
                {
                    // A test project is skipped, together with its references, only when it is not
                    // already in the graph; one added earlier as another project's dependency
                    // stays and gets its edges.
                    if (!buildRequest.BuildInfo.BuildTestProjects && adapter.IsValidTestProject(projectInfo))
                    {
                        continue;
                    }
                    graph.AddVertex(projectInfo);
                }

                // Reference names are cut down to the assembly name before lookup, and any lookup
                // that yields null is ignored by AddProjectDependency.
                var dependencies = projectInfo.AllReferences.Select(StripAssemblyName).Select(projectCollection.GetSingleReferenceOrThrow);
                foreach (var dependency in dependencies)
                {
                    AddProjectDependency(dependency, graph, projectInfo);
                }
                // The same reference names are resolved again against the external projects, but
                // only when that scan found any.
                if (externalDependencies)
                {
                    var externalDependency = projectInfo.AllReferences.Select(StripAssemblyName).Select(extProjects.GetSingleReferenceOrThrow);
                    foreach (var dependency in externalDependency)
                    {
                        AddProjectDependency(dependency, graph, projectInfo);
                    }
                }
            }

            return graph;
        }

        static string StripAssemblyName(string assemblyName)
        {
            var match = AssemblyNameRegex.Match(assemblyName);
            if (match.Success)
            {
                assemblyName = match.Groups["assembly"].Value;
            }
            return assemblyName;
        }

        /// <summary>
        /// Edges run from principal, the referencing project, to dependent, the referenced one.
        /// Vertices are matched by Location and edges are checked with TryGetEdge, so a repeated
        /// reference adds neither twice.
        /// </summary>
        static void AddProjectDependency(MsbuildProjectInfo dependent, ProjectDependencyGraph<MsbuildProjectInfo> graph, MsbuildProjectInfo principal)
        {
            if (dependent == null) return;
            if (!graph.ContainsVertex(v => v.Location == dependent.Location))
                graph.AddVertex(dependent);

            QuikGraph.Edge<MsbuildProjectInfo> egde;
            if (!graph.TryGetEdge(principal, dependent, out egde))
                graph.AddEdge(new QuikGraph.Edge<MsbuildProjectInfo>(principal, dependent));
        }

        /// <summary>
        /// Every search location must exist or ArgumentException is thrown, and criteria defaults
        /// to *.csproj. Files that ParseProject returns as null are left out of the collection.
        /// </summary>
        static MsbuildProjectInfoCollection ScanDirectory(string[] searchLocations, string criteria, ProjectBuildInfo buildRequest)
        {
            Check.NotNull(buildRequest);

            Check.ThrowIf<ArgumentException>(searchLocations.Any(l => !FileUtils.ExistLocation(l)), "searchLocations");

            criteria = criteria ?? "*.csproj";
            var projects = searchLocations.SelectMany(l => (from p in FileUtils.GetFiles(l, true, criteria)
                                                           select ParseProject(p, buildRequest))
                .Where(p => p != null));
            return new MsbuildProjectInfoCollection(projects);
        }

        /// <summary>
        /// Forces the project to the requested Configuration and Platform and re-evaluates it only
        /// when either one differs, so TargetPath and the other properties read below reflect that
        /// configuration and platform.
        /// </summary>
        static MsbuildProjectInfo ParseProject(string filePath, ProjectBuildInfo buildRequest)
        {
            var project = ProjectReader.Read(filePath);
            if (project != null)
            {
                if (project.GetPropertyValue("Configuration") != buildRequest.Configuration ||
                    project.GetPropertyValue("Platform") != buildRequest.Platform)
                {
                    ProjectParser.SetConfiguration(project, buildRequest.Configuration);
                    ProjectParser.SetPlatform(project, buildRequest.Platform);
                    project.ReevaluateIfNecessary();
                }
                // References keep their unevaluated Include, which can carry version details that
                // StripAssemblyName later removes; project references contribute their Name
                // metadata instead.
                var references = project.GetItems("Reference").Select(r => r.UnevaluatedInclude);
                var projRef = project.GetItems("ProjectReference").Select(pr => pr.GetMetadataValue("Name"));
                var testFwdRefs = project.GetProperty("ProjectTypeGuids");
                var hasTestProjectGuid = testFwdRefs != null && testFwdRefs.UnevaluatedValue.ToUpper().Contains(TestProjectGuid);
                var targetPath = project.GetPropertyValue("TargetPath");
                 var projectName =  FileUtils.GetFileNameWithoutExtension(project.FullPath);
                // Without the test type GUID, a project still counts as a test project when its
                // file name contains "test" in any case, as in "Core.Tests".
                if (!hasTestProjectGuid)
                    hasTestProjectGuid = projectName.IndexOf("test", StringComparison.InvariantCultureIgnoreCase) != -1;

                var projectInfo = new MsbuildProjectInfo(project.FullPath, projectName, project.GetPropertyValue("AssemblyName"),
                    references, projRef, hasTestProjectGuid, targetPath);

                // The project's collection is unloaded and disposed once its values have been
                // read, so the Project object must not be used after this point.
                project.ProjectCollection.UnloadAllProjects();
                project.ProjectCollection.Dispose();

                return projectInfo;

            }
            return null;

        }
        /// <summary>
        /// The lazy group stops at the first comma, so only the leading name is captured, and input
        /// with no comma does not match at all.
        /// </summary>
        static readonly Regex AssemblyNameRegex = new Regex(@"(?<assembly>^.*?),.*", RegexOptions.Compiled);
    }
}
