/*
 * Builds a disposable scope around a newly assembled GenerationContext from separate option
 * interfaces. The single-argument overload passes one aggregate object for every option role. The
 * public overload substitutes a NullOutputManager when no output manager is given. The private
 * overload creates the context, applies server defaults when the workflow option marks a scheduled
 * run, and wraps the result in a GenerationContextScope. Option groups the command did not request
 * are left null on the context, except in a scheduled workflow, where they are all attached.
 */
using SolraDex.AlyCE.ProjectGenerator.CodeGeneration.GenerationOptions;
using SolraDex.AlyCE.ProjectGenerator.Config;
using SolraDex.AlyCE.ProjectGenerator.Model;
using SolraDex.AlyCE.ProjectGenerator.Model.Context;
using SolraDex.AlyCE.ProjectGenerator.Output;
using System;
using Microsoft.TeamFoundation.VersionControl.Client;

namespace SolraDex.AlyCE.ProjectGenerator.Workflows
{
    using CodeGeneration.GenerationOptions;

    public static class GenerationContextScopeBuilder
    {
        public static IDisposable CreateScope(IAggregateOptions aggregateOptions, IOutputManager outputManager = null)
        {
            // The aggregate object implements every option interface, so the same instance fills
            // all seven option parameters, and the property bag keeps its default of null.
            return CreateScope(aggregateOptions, aggregateOptions, aggregateOptions, aggregateOptions, aggregateOptions, aggregateOptions, aggregateOptions, outputManager);
        }

        public static IDisposable CreateScope(ICommandOptions cmdOptions, ICodeGenerationOptions cgOptions, IContextGenerationOptions ctxOptions, ISourceControlOptions sccOptions,
            IScheduledWorkflowOption wrkOptions, IBuildOptions buildOptions, ITestExecutionOption testExecutor, IOutputManager outputManager = null, IPropertyBag propertyBag = null)
        {
            // The workspace argument is null here, so the created context starts with no
            // application workspace.
            return CreateScope(cmdOptions, cgOptions, ctxOptions, sccOptions, wrkOptions, buildOptions, testExecutor, outputManager ?? new NullOutputManager(), null, propertyBag);
        }

        private static IDisposable CreateScope(ICommandOptions cmdOptions, ICodeGenerationOptions cgOptions, IContextGenerationOptions ctxOptions, ISourceControlOptions sccOptions,
            IScheduledWorkflowOption wrkOptions, IBuildOptions buildOptions, ITestExecutionOption testExecutor, IOutputManager outputManager, Workspace workspace, IPropertyBag propertyBag)
        {
            GenerationContext context = CreateContext(cmdOptions, cgOptions, ctxOptions, sccOptions, wrkOptions, buildOptions, testExecutor, outputManager, workspace, propertyBag);
            // The defaults are applied after the context is built because SetupGenerationOptions
            // writes through context.Options. In scheduled mode CreateContext attaches the code,
            // context and test option groups, so those writes do not hit null groups.
            if (wrkOptions.IsScheduledWorkflow)
                SetupGenerationOptions(context);

            return new GenerationContextScope(context);
        }

        /// <summary>
        /// Setup the default generation options for server mode.
        /// </summary>
        private static void SetupGenerationOptions(GenerationContext context)
        {
            // Server mode forces all project types, view generation and unit test execution
            // whatever the command asked for. The check-in policy is taken from the global
            // settings rather than from the passed source control options.
            context.Options.CodeGenerationOptions.ProjectType = ProjectType.All;
            context.Options.ContextGenerationOptions.ShouldGenerateViews = true;
            context.Options.TestOptions.ExecuteUnitTests = true;
            context.Options.SourceControlOptions.CheckInPolicy = ApplicationOptions.GlobalSettings.CheckInCondition;
            // Build options may be null, so the build defaults are applied only when they exist.
            // In this mode build and test-project inclusion are turned on and circular dependency
            // verification is turned off.
            if (context.Options.BuildOptions != null)
            {
                context.Options.BuildOptions.Build = true;
                context.Options.BuildOptions.IncludeTestProjectInBuild = true;
                context.Options.BuildOptions.VerifyCircularDependency = false; 
            }
        }

        /// <summary>
        /// Creates a generation context
        /// </summary>
        /// <returns>A configured generation context</returns>
        private static GenerationContext CreateContext(ICommandOptions cmdOptions, ICodeGenerationOptions cgOptions, IContextGenerationOptions ctxOptions, ISourceControlOptions sccOptions,
                                IScheduledWorkflowOption wrkOptions, IBuildOptions buildOptions, ITestExecutionOption testExecutor, IOutputManager outputManager, Workspace workspace, IPropertyBag propertyBag)
        {
            var isScheduledWorkflow = wrkOptions.IsScheduledWorkflow;

            // This sets the flag on the caller's own build options object, so the change is also
            // visible to anyone else holding that instance.
            if ((testExecutor.ExecuteUnitTests || isScheduledWorkflow) && (buildOptions != null))
            {
                // Needed for executing unit tests in the same process
                buildOptions.IncludeTestProjectInBuild = true;   
            }

            // Each optional group is attached only if the command requested it or the workflow is
            // scheduled. For example, with GenerateCode false and IsScheduledWorkflow false,
            // CodeGenerationOptions stays null. Source control, workflow and build options are
            // attached as given.
            var context = new GenerationContext(propertyBag)
            {
                IsServerWorkflow = isScheduledWorkflow,

                OutputManager = outputManager,

                Workspaces =
                {
                    ApplicationWorkspace = workspace
                },

                Options =
                {
                    CodeGenerationOptions = (cmdOptions.GenerateCode || isScheduledWorkflow) ? cgOptions : null,
                    ContextGenerationOptions = (cmdOptions.GenerateContext || isScheduledWorkflow) ? ctxOptions : null,
                    TestOptions = (testExecutor.ExecuteUnitTests || isScheduledWorkflow) ? testExecutor : null,
                    SourceControlOptions = sccOptions,
                    WorkFlowOptions = wrkOptions,
                    BuildOptions = buildOptions
                }
            };
            return context;
        }
    }
}
