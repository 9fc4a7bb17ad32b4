/*
 * Runs the build step chosen by the build options. If Build is set, it compiles the projects under
 * the configured output directory, narrowed to the selected component's project files when one is
 * named. Otherwise, if VerifyCircularDependency is set, it only checks project references for
 * cycles. The compiling and checking are done by BuildTaskBase.
 */
using System;
using SolraDex.AlyCE.ProjectGenerator.CodeGeneration.GenerationOptions;
using SolraDex.AlyCE.ProjectGenerator.Config;
using SolraDex.AlyCE.ProjectGenerator.Model.Context;
using SolraDex.AlyCE.ProjectGenerator.Model.MsBuild;
using SolraDex.AlyCE.ProjectGenerator.Output;
using SolraDex.AlyCE.ProjectGenerator.Services;
using System.Threading;

namespace SolraDex.AlyCE.ProjectGenerator.Tasks
{
    internal sealed class BuildTask : BuildTaskBase
    {
        public override void Execute(CancellationToken cancellationToken)
        {

            // BuildOptions is read without a null check; TaskFactory creates this task only when
            // BuildOptions is non-null.
            if (Context.Options.BuildOptions.Build)
            {
                if (Context.Options.CodeGenerationOptions != null && !String.IsNullOrEmpty(Context.Options.CodeGenerationOptions.ComponentName))
                {
                    BuildSelectedProject(cancellationToken);
                }
                else
                {
                    BuildProjects(ApplicationOptions.GetPath(ApplicationOptions.Component.OutputDir), cancellationToken);
                }
            }
            else if(Context.Options.BuildOptions.VerifyCircularDependency)
            {
                VerifyCircularDependencies(ApplicationOptions.GetPath(ApplicationOptions.Component.OutputDir), cancellationToken);
                // This message is reached only when verification returns without throwing.
                Context.OutputManager.Inform("No circular dependencies found...", PriorityLevel.Info);
            }
        }

        private void BuildSelectedProject(CancellationToken cancellationToken)
        {
            // For a component named Orders the pattern becomes *Orders*.csproj.
            string searchCriteria = "*" + Context.Options.CodeGenerationOptions.ComponentName + "*.csproj";

            // The output directory is passed both as the start location and as the only dependency
            // search location.
            BuildProjects(ApplicationOptions.GetPath(ApplicationOptions.Component.OutputDir), cancellationToken, new[] { ApplicationOptions.GetPath(ApplicationOptions.Component.OutputDir) }, searchCriteria);
        }
    }
}
