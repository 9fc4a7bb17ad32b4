/*
 * Runs unit tests when the test options ask for it and stores the outcome as a TestSuite on the
 * current GenerationContext. The projects to test come either from the CandidateProjects list left
 * by an earlier build or from a fresh build of the output directory that includes test projects.
 * That fresh build uses the same per-project bookkeeping as the build task. TestExecutorAdapter
 * executes the tests, and the whole run sits inside an execution-context scope and an
 * embedded-resource assembly resolver subscription.
 */
using System;
using System.Collections.Generic;
using SolraDex.AlyCE.ProjectGenerator.Model.Context;
using SolraDex.AlyCE.ProjectGenerator.Utils;
using SolraDex.AlyCE.ProjectGenerator.UnitTesting;
using SolraDex.AlyCE.ProjectGenerator.Services;
using System.Collections;
using SolraDex.AlyCE.ProjectGenerator.UnitTesting.Contracts;
using SolraDex.AlyCE.ProjectGenerator.Model.MsBuild;
using SolraDex.AlyCE.ProjectGenerator.Model.Build;
using SolraDex.AlyCE.ProjectGenerator.UnitTesting.Data;
using SolraDex.AlyCE.ProjectGenerator.Config;
using SolraDex.AlyCE.ProjectGenerator.Output;
using System.Threading;

namespace SolraDex.AlyCE.ProjectGenerator.Tasks
{
	internal sealed class UnitTestExecutorTask : ITask
	{
		public void Execute(CancellationToken cancellationToken)
		{
			// Both scopes are disposed when ExecuteCore returns or throws, so they last only for
			// the test run.
			using (new ExecutionContextIncrementer(true, Model.ExecutionContext.BeforeUnitTestExecution))
				using (AssemblyHelper.SubscribeResolve(new EmbeddedResourceAssemblyResolver()))
				{
					ExecuteCore(cancellationToken);
				}
		}

		private void ExecuteCore(CancellationToken cancellationToken)
		{
			if (GenerationContext.Current.Options.TestOptions.ExecuteUnitTests)
			{
				DateTime executionDateTime;
				IEnumerable<ITestSuiteResult> results;
				LinkedList<MsbuildProjectInfo> projects;
				using (new WatchTimer(GenerationContext.Current.OutputManager, "Start Unit tests execution...", 
					"Unit tests execution completed in {0}...", 
					PriorityLevel.Info, 
					PriorityLevel.Info))
				{
					projects = GetCandidateProjects(GenerationContext.Current, cancellationToken);

					// The timestamp is taken after the candidate projects are gathered, so it
					// marks the start of the tests rather than of any build done here. It is
					// stored with the results.
					executionDateTime = DateTime.Now;
					results = TestExecutorAdapter.ExecuteTests(projects, GenerationContext.Current.OutputManager, cancellationToken);
				}

				var repository = new TestRepository();
				// Storing happens outside the timer, so it is not counted in the reported
				// execution time.
				TestSuite suite = repository.Store(projects, results, executionDateTime);
				GenerationContext.Current.SetProperty("TestSuite", suite);
			}
		}

		private static LinkedList<MsbuildProjectInfo> GetCandidateProjects(GenerationContext context, CancellationToken cancellationToken)
		{
			LinkedList<MsbuildProjectInfo> result = new LinkedList<MsbuildProjectInfo>();

			// Each built project is appended to the result and has its status attached, and a
			// failed build is reported as a ProjectCompilationError.
			Action<BuildProjectEventArgs> buildProjectHandler
				= e =>
				{
					result.AddLast(e.ProjectInfo);

					e.ProjectInfo.BuildStatus = new ProjectBuildStatus
					{
						Errors = e.BuildStatus.Errors,
						HasBuilt = e.Successful,
						Warnings = e.BuildStatus.Warnings
					};

					if (!e.Successful)
					{
						context.Result.AddMessage(
								new ProjectCompilationError
								{
									Message = String.Format("Project {0} does not build correctly.", e.ProjectInfo.Name),
									IsTestProject = e.ProjectInfo.IsTestProject
								});
					}

				};

			// A fresh build runs only when the build options include test projects and no
			// CandidateProjects list is stored yet. In every other case the stored list is
			// returned as it is.
			if (IsProjectsAlreadyBuild())
			{
				bool isSucceeded = BuildService.BuildProjects(context.OutputManager, GetBuildRequest(), buildProjectHandler, cancellationToken);
				if (!isSucceeded)
				{
					// A failed build only warns; tests still run against the projects that were
					// collected.
					context.OutputManager.Inform("Not all projects were built correctly", PriorityLevel.Warning);
				}
			}
			else
			{
				result = GenerationContext.Current.GetProperty<LinkedList<MsbuildProjectInfo>>("CandidateProjects");
			}

			return result;
		}

		private static bool IsProjectsAlreadyBuild()
		{
			bool isBuildSetAndIncludeTestProject =
				GenerationContext.Current.Options.BuildOptions != null 
				&& GenerationContext.Current.Options.BuildOptions.IncludeTestProjectInBuild;  //Build set and IncludeTestProjectInBuild equals true

			bool isCandidateProjectExist = 
				GenerationContext.Current.GetProperty<LinkedList<MsbuildProjectInfo>>("CandidateProjects") != null; //CandidateProjects project already build

			return isBuildSetAndIncludeTestProject && !isCandidateProjectExist;
		}

		private static ProjectBuildRequest GetBuildRequest()
		{
			ProjectBuildRequest result = new ProjectBuildRequest();

			// Test projects are always included, and the configuration always comes from
			// ApplicationOptions rather than from the Debug build option.
			result.BuildInfo.BuildTestProjects = true;
			result.BuildInfo.Configuration = ApplicationOptions.Build.BuildConfiguration;
			result.BuildInfo.Platform = ApplicationOptions.Build.Platform;
			result.BuildInfo.Target = ApplicationOptions.Build.Target;
			result.LocationInfo.SearchLocations.Add(ApplicationOptions.GetPath(ApplicationOptions.Component.OutputDir));

			return result;
		}
	}
}
