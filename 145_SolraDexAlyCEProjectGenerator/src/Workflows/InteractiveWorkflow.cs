/*
 * Runs the interactive generation workflow on top of the base workflow. When source-control
 * integration is enabled, it first connects to the infrastructure and application version-control
 * workspaces. It may then get the latest application sources and create a pre-generation label.
 * Once a metadata session is open, it runs each task from TaskFactory and may then check in and
 * create a post-generation label. The _labelServerPath field is set during the get-latest step and
 * read again by the post-generation label, so both labels share one server path.
 */
using System;
using System.Diagnostics.CodeAnalysis;
using System.Threading;
using Microsoft.TeamFoundation.VersionControl.Client;
using SolraDex.AlyCE.ProjectGenerator.Config;
using SolraDex.AlyCE.ProjectGenerator.Exceptions;
using SolraDex.AlyCE.ProjectGenerator.IO;
using SolraDex.AlyCE.ProjectGenerator.Model.Context;
using SolraDex.AlyCE.ProjectGenerator.Output;
using SolraDex.AlyCE.ProjectGenerator.Services;
using SolraDex.AlyCE.ProjectGenerator.Tasks;
using SolraDex.AlyCE.ProjectGenerator.Utils;
using ExecutionContext = SolraDex.AlyCE.ProjectGenerator.Model.ExecutionContext;

namespace SolraDex.AlyCE.ProjectGenerator.Workflows
{
    public class InteractiveWorkflow : WorkflowBase
    {
        /// <summary>
        /// Server path of the application project branch, set only when a pre-generation label is
        /// created; the post-generation label step throws if it is still null or empty, so a post
        /// label needs the pre label option in the same run.
        /// </summary>
        private string _labelServerPath;

        internal InteractiveWorkflow(CancellationToken cancellationToken)
            : base(cancellationToken)
        {
        }

        #region overridden methods

        protected override void BuildWorkingDirectory()
        {
            // InfrastructureDir must be derived before WorkingDir is overwritten, because both
            // start from the same base WorkingDir; swapping the two statements would nest the
            // infrastructure folder under the application project and branch.
            ApplicationOptions.GlobalSettings.InfrastructureDir = FileUtils.Combine(
                ApplicationOptions.GlobalSettings.WorkingDir,
                ApplicationOptions.Tfs.InfrastructureSettings.TeamProjectSetting.ProjectName,
                ApplicationOptions.Tfs.InfrastructureSettings.TeamProjectSetting.BranchName);

            // WorkingDir becomes the base folder combined with the current application's project
            // name and branch name; SetupVariables, the get-latest mapping and the check-in later
            // read this value.
            ApplicationOptions.GlobalSettings.WorkingDir = FileUtils.Combine(
                ApplicationOptions.GlobalSettings.WorkingDir,
                ApplicationOptions.CurrentApplicationTeamProject.TeamProjectSetting.ProjectName,
                ApplicationOptions.CurrentApplicationTeamProject.TeamProjectSetting.BranchName);
        }

        protected override void StartWorkflowInternal()
        {
            // Infrastructure connection happens before the application get-latest; the base class
            // only looks up the infrastructure workspace and never creates it.
            using (new ExecutionContextIncrementer(true, ExecutionContext.BeforeGetLatest))
            {
                if (!Context.Options.SourceControlOptions.DisableTfsIntegration)
                {
                    ConnectToInfrastructure(
                        ApplicationOptions.Tfs.InfrastructureSettings.GenerationSettings.WorkingWorkspaceName);
                    GetLatestVersionApplication();
                    if (!Context.IsServerWorkflow)
                    {
                        // Replaces the disconnected deletion strategy that StartAsync installs by
                        // default, but only for non-server runs with integration enabled; server
                        // runs keep the disconnected one.
                        Context.FileDeletionStrategy = new ConnectedFileDeletionStrategy(Context.Workspaces.ApplicationWorkspace);
                    }
                }
            }

            // Without a metadata session nothing below runs, and CreateSession has already
            // recorded an error in the result; DestroySession is only reached when a session was
            // obtained.
            if (CreateSession(Context.Result))
            {
                try
                {
                    using (new ExecutionContextIncrementer(true, ExecutionContext.BeforeTaskExecution))
                    {
                        // Tasks run in the order TaskFactory returns them; the first one that
                        // throws stops the rest, and the exception leaves this method after the
                        // finally block.
                        foreach (ITask task in TaskFactory.GetTasks(Context))
                        {
                            task.Execute(CancellationToken);
                        }
                        
                    }

                    if (!Context.Options.SourceControlOptions.DisableTfsIntegration)
                    {
                        if (Context.Options.SourceControlOptions.PerformCheckin)
                        {
                            var checkinPolicyEvaluator = new CheckinPolicyEvaluator(Context.Result, Context.Options.SourceControlOptions.CheckInPolicy, Context.OutputManager);
                            // Check-in needs integration enabled, PerformCheckin set and the
                            // configured check-in policy to accept the result; otherwise no
                            // check-in is attempted.
                            if (checkinPolicyEvaluator.EvaluateCheckinCondition())
                            {
                                TfsService.CheckIn(Context.Workspaces.ApplicationWorkspace, ApplicationOptions.GlobalSettings.WorkingDir);
                            }
                        }

                        if (Context.Options.SourceControlOptions.ExecutePostGenerationLabel)
                        {
                            // Reuses the path set by the pre-generation label, so this throws
                            // InvalidOperationException when that label was not created in this
                            // run.
                            Check.ThrowIf<InvalidOperationException>(String.IsNullOrEmpty(_labelServerPath),
                                "Unable to get a isValid server path to use for create a label");
                            Context.OutputManager.Inform("Creating a version label after build...", PriorityLevel.Info);
                            // The label name comes from the configured post-build format with the
                            // current local time as argument {0}.
                            TfsService.CreateLabel(Context.Workspaces.ApplicationWorkspace.VersionControlServer,
                                _labelServerPath,
                                String.Format(
                                    ApplicationOptions.CurrentApplicationTeamProject.PostBuildLabelFormat,
                                    DateTime.Now), "Label created by a generation tool");
                        }
                    }
                }
                finally
                {
                    DestroySession();
                }
            }
        }

        #endregion

        /// <summary>
        /// Always connects to the application workspace, creating it when no default one exists,
        /// then optionally gets sources and creates the pre-generation label.
        /// </summary>
        private void GetLatestVersionApplication()
        {
            ConnectToApplication(ApplicationOptions.CurrentApplicationTeamProject.GenerationSettings.WorkingWorkspaceName);

            if (Context.Options.SourceControlOptions.GetApplication)
            {
                // Guard before any get; a null workspace aborts with TfsException.
                Check.ThrowIf<TfsException>(Context.Workspaces.ApplicationWorkspace == null,
                    "Application Workspace is null");

                using (new WatchTimer(Context.OutputManager, "Getting latest Application sources...",
                    "Getting latest Application completed in {0}...",
                    PriorityLevel.Info, PriorityLevel.Info))
                {
                    // Fetches only the component output folder under the application branch,
                    // addressed as project name plus branch/OutputDir, at the version spec chosen
                    // in the source-control options.
                    string getSourceServerPath = TfsService.GetServerPath(
                        ApplicationOptions.CurrentApplicationTeamProject.TeamProjectSetting.ProjectName,
                        ApplicationOptions.CurrentApplicationTeamProject.TeamProjectSetting.BranchName + "/" +
                        ApplicationOptions.Component.OutputDir);
                    GetStatus status = TfsService.GetSources(Context.Workspaces.ApplicationWorkspace,
                        getSourceServerPath, Context.Options.SourceControlOptions.GetApplicationVersionSpec(),
                        false);

                    // Any failed item aborts the workflow, with the status text appended to the
                    // message.
                    if (status.NumFailures > 0)
                        throw new TfsException("Cannot get sources, reason:\n" + status);
                }
            }

            if (Context.Options.SourceControlOptions.ExecutePreGenerationLabel)
            {
                // The label covers the whole branch, not only the output folder fetched above.
                _labelServerPath = TfsService.GetServerPath(
                    ApplicationOptions.CurrentApplicationTeamProject.TeamProjectSetting.ProjectName,
                    ApplicationOptions.CurrentApplicationTeamProject.TeamProjectSetting.BranchName);
                Check.ThrowIf<InvalidOperationException>(String.IsNullOrEmpty(_labelServerPath),
                    "Unable to get a isValid server path to use for create a label");
                Context.OutputManager.Inform("Creating a version label before build...", PriorityLevel.Info);
                TfsService.CreateLabel(Context.Workspaces.ApplicationWorkspace.VersionControlServer,
                    _labelServerPath,
                    String.Format(ApplicationOptions.CurrentApplicationTeamProject.PreBuildLabelFormat,
                        DateTime.Now), "Label created by a generation tool");
            }
        }
        /// <summary>
        /// Returns the same handler type the base class uses by default.
        /// </summary>
        protected override IExecutionStepHandler CreateStepHandler()
        {
            return new WorkflowStepHandler(CancellationToken);
        }
    }
}
