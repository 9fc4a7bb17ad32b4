/*
 * Holds the machinery shared by the build tasks. It turns a start location, extra dependency
 * locations and an optional file pattern into a ProjectBuildRequest, then hands that request to
 * BuildService either to compile or to check for circular references. During a compile,
 * BuildService calls back once per project. The callback records the project, attaches its build
 * status and reports failures to the generation result. When the compile returns, the collected
 * list is published on the current GenerationContext as CandidateProjects, where the unit test
 * task can pick it up.
 */
using System;
using System.Collections.Generic;
using SolraDex.AlyCE.ProjectGenerator.Config;
using SolraDex.AlyCE.ProjectGenerator.Model.Context;
using SolraDex.AlyCE.ProjectGenerator.Services;
using SolraDex.AlyCE.ProjectGenerator.Model.MsBuild;
using SolraDex.AlyCE.ProjectGenerator.Model.Build;
using System.Threading;

namespace SolraDex.AlyCE.ProjectGenerator.Tasks
{
    internal abstract class BuildTaskBase : ITask
    {
        /// <summary>
        /// A new list is made at the start of each BuildProjects call and filled by the per-project
        /// callback, so it holds only the projects of the latest build.
        /// </summary>
        private LinkedList<MsbuildProjectInfo> _buildProjects;

        public abstract void Execute(CancellationToken cancellationToken);

        protected static GenerationContext Context
        {
            get { return GenerationContext.Current; }
        }

        protected void BuildProjects(string startLocation, CancellationToken cancellationToken, string[] additionalLocations = null, string searchCriteria = null)
        {
            _buildProjects = new LinkedList<MsbuildProjectInfo>();

            BuildService.BuildProjects(Context.OutputManager,
                GetBuildRequest(startLocation, additionalLocations, searchCriteria, Context.Options.BuildOptions.IncludeTestProjectInBuild),
                BuildServiceBase_ProjectBuildCompleted,
                cancellationToken);

            // The list is published only after BuildService returns, so it contains every project
            // the callback reported during this build.
            GenerationContext.Current.SetProperty("CandidateProjects", _buildProjects);
        }

        protected static void VerifyCircularDependencies(string startLocation, CancellationToken cancellationToken, string[] additionalLocations = null, string searchCriteria = null)
        {
            // Verification always asks for test projects, whatever IncludeTestProjectInBuild says.
            BuildService.VerifyCircularDependencies(Context.OutputManager,
                GetBuildRequest(startLocation, additionalLocations, searchCriteria, true),
                cancellationToken);
        }

        private static ProjectBuildRequest GetBuildRequest(string startLocation, string[] additionalLocations, string searchCriteria, bool includeTestProjectInBuild)
        {
            ProjectBuildRequest result = new ProjectBuildRequest();
            string configuration = GetBuildConfiguration();
            result.BuildInfo.Configuration = configuration;
            result.BuildInfo.Platform = ApplicationOptions.Build.Platform;
            result.BuildInfo.Target = ApplicationOptions.Build.Target;
            result.BuildInfo.BuildTestProjects = includeTestProjectInBuild;
            // Only the start location is searched for projects to build; additional locations go
            // into DependencySearchLocations only.
            result.LocationInfo.SearchLocations.Add(startLocation);

            if (additionalLocations != null)
            {
                foreach (string location in additionalLocations)
                    result.LocationInfo.DependencySearchLocations.Add(location);
            }

            result.LocationInfo.SearchCriteria = searchCriteria;

            return result;
        }

        private static string GetBuildConfiguration()
        {
            // When BuildOptions is not an IAggregateOptions, the configured default configuration
            // is used. Otherwise the Debug flag picks it, for example Debug true gives "Debug" and
            // false gives "Release".
            var optionsWrapper = (object)Context.Options.BuildOptions as CodeGeneration.GenerationOptions.IAggregateOptions;
            
            if (optionsWrapper == null)
                return ApplicationOptions.Build.BuildConfiguration;

            return Context.Options.BuildOptions.Debug ? "Debug" : "Release";
        }

        private void BuildServiceBase_ProjectBuildCompleted(BuildProjectEventArgs e)
        {
            _buildProjects.AddLast(e.ProjectInfo);

            e.ProjectInfo.BuildStatus = new ProjectBuildStatus
                {
                    Errors = e.BuildStatus.Errors,
                    HasBuilt = e.Successful,
                    Warnings = e.BuildStatus.Warnings
                };

            // A failed project is still recorded above. It is also added to the result as a
            // ProjectCompilationError carrying its name and whether it is a test project.
            if (!e.Successful)
            {
                GenerationContext.Current.Result.AddMessage(
                        new ProjectCompilationError
                            {
                                Message = String.Format("Project {0} does not build correctly.", e.ProjectInfo.Name),
                                IsTestProject = e.ProjectInfo.IsTestProject
                            });
            }
        }
    }
}
