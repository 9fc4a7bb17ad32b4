/*
 * Runs the server-side generation workflow. It clears the log when constructed, derives the
 * infrastructure and working directories from configuration, connects to source control and
 * obtains the application workspace. It then runs every task from TaskFactory inside a session. If
 * the session opens and the run is not try-only, the check-in policy decides whether the working
 * directory is checked in and a post-build label is applied. _applicationServerPath is written
 * when a workspace is mapped and read by both label steps, and the session is destroyed in a
 * finally block even if a task throws.
 */
using SolraDex.AlyCE.ProjectGenerator.Config;
using SolraDex.AlyCE.ProjectGenerator.Exceptions;
using SolraDex.AlyCE.ProjectGenerator.IO;
using SolraDex.AlyCE.ProjectGenerator.Output;
using SolraDex.AlyCE.ProjectGenerator.Services;
using SolraDex.AlyCE.ProjectGenerator.Tasks;
using SolraDex.AlyCE.ProjectGenerator.UnitTesting.Data;
using SolraDex.AlyCE.ProjectGenerator.Utils;
using System;
using System.Threading;
using Microsoft.TeamFoundation.VersionControl.Client;

namespace SolraDex.AlyCE.ProjectGenerator.Workflows
{
    public class ScheduledWorkflow : WorkflowBase
    {
        /// <summary>
        /// Server path returned by TfsService.MapWorkspace for the application workspace; it stays
        /// null until a workspace is mapped.
        /// </summary>
        private string _applicationServerPath;

        internal ScheduledWorkflow(CancellationToken cancellationToken)
            : base(cancellationToken)
        {
            LogManager.ClearLogFile();
        }

        protected override void BuildWorkingDirectory()
        {
            // Forward slashes in branch names become backslashes, so each branch segment becomes a
            // nested directory. For example, project P with branch "Main/Dev" gives
            // GenerationDirectory\P\Main\Dev.
            ApplicationOptions.GlobalSettings.InfrastructureDir = FileUtils.Combine(ApplicationOptions.Tfs.InfrastructureSettings.GenerationSettings.GenerationDirectory, ApplicationOptions.Tfs.InfrastructureSettings.TeamProjectSetting.ProjectName, ApplicationOptions.Tfs.InfrastructureSettings.TeamProjectSetting.BranchName.Replace("/", "\\"));

            ApplicationOptions.GlobalSettings.WorkingDir = FileUtils.Combine(
                ApplicationOptions.CurrentApplicationTeamProject.GenerationSettings.GenerationDirectory,
                ApplicationOptions.CurrentApplicationTeamProject.TeamProjectSetting.ProjectName,
                ApplicationOptions.CurrentApplicationTeamProject.TeamProjectSetting.BranchName.Replace("/", "\\")
                );
        }

        protected override void StartWorkflowInternal()
        {
            new TestRepository().InitializeTestSuite();

            // Connecting to the infrastructure and obtaining the application workspace both run
            // under the BeforeGetLatest execution context, which ends when this using block
            // disposes the incrementer.
            using (new Model.Context.ExecutionContextIncrementer(startExecutionContext: Model.ExecutionContext.BeforeGetLatest))
            {
                ConnectToInfrastructure(ApplicationOptions.Tfs.InfrastructureSettings.GenerationSettings.WorkingWorkspaceName);
                GetLatestVersionApplication(GetWorkspaceName);
            }

            // From here on, file deletions go through the application workspace, so this line must
            // follow GetLatestVersionApplication, which assigns that workspace.
            Context.FileDeletionStrategy = new ConnectedFileDeletionStrategy(Context.Workspaces.ApplicationWorkspace);

            // Tasks, check-in and labelling run only when CreateSession returns true; otherwise
            // the method ends without further source control work.
            if (CreateSession(Context.Result))
            {
                try
                {
                    using (new Model.Context.ExecutionContextIncrementer(startExecutionContext: Model.ExecutionContext.BeforeTaskExecution))
                    {
                        // Tasks run in the order returned, each with the workflow's cancellation
                        // token. An exception from any task skips the check-in and goes straight
                        // to DestroySession.
                        foreach (var task in TaskFactory.GetTasks(Context))
                        {
                            task.Execute(CancellationToken);
                        }
                    }

                    // Try-only runs still execute the tasks but never check in or apply the
                    // post-build label.
                    if (!Context.Options.SourceControlOptions.TryOnly)
                    {
                        var policyEvaluator = new CheckinPolicyEvaluator(Context.Result, Context.Options.SourceControlOptions.CheckInPolicy, Context.OutputManager);
                        if (policyEvaluator.EvaluateCheckinCondition())
                        {
                            TfsService.CheckIn(Context.Workspaces.ApplicationWorkspace, ApplicationOptions.GlobalSettings.WorkingDir);

                            Context.OutputManager.Inform("Creating a version label after build...");
                            // The label is taken on the path stored by MapWorkspace. When
                            // GetApplication is off and an existing default workspace is reused,
                            // that path is never assigned, so the branch server path is used instead.
                            TfsService.CreateLabel(Context.Workspaces.ApplicationWorkspace.VersionControlServer, this._applicationServerPath ?? TfsService.GetServerPath(ApplicationOptions.CurrentApplicationTeamProject.TeamProjectSetting.ProjectName, ApplicationOptions.CurrentApplicationTeamProject.TeamProjectSetting.BranchName), String.Format(ApplicationOptions.CurrentApplicationTeamProject.PostBuildLabelFormat, DateTime.Now), "Label created by a generation tool");
                        }
                    }
                }
                finally
                {
                    DestroySession();
                }
            }
        }

        /// <summary>
        /// Adapts WorkspaceNameProvider to the Func&lt;bool, string&gt; shape used below; the flag
        /// selects the framework workspace, and the application path passes false.
        /// </summary>
        private string GetWorkspaceName(bool isFwkWorkspace)
        {
            return new WorkspaceNameProvider().GetWorkspaceName(isFwkWorkspace);
        }

        private void GetLatestVersionApplication(Func<bool, string> workspaceNameProvider)
        {
            var applicationWorkspaceName = workspaceNameProvider(false);
            var versionControlServer = ConnectToApplication(applicationWorkspaceName);

            // When GetApplication is set, workspaces with the application name are deleted, then a
            // fresh workspace is created, mapped, labelled and filled with sources at the
            // configured version spec. Otherwise the default workspace is reused, and a new one is
            // created and mapped only if none exists, with no label and no get.
            if (Context.Options.SourceControlOptions.GetApplication)
            {
                Context.OutputManager.Inform("Checking for Application pending workspaces...");

                CheckForPendingWorkspaces(versionControlServer, applicationWorkspaceName);

                Context.OutputManager.Inform("Creating new Application workspace...");

                Context.Workspaces.ApplicationWorkspace = TfsService.CreateWorkspace(versionControlServer, applicationWorkspaceName);
                this._applicationServerPath = TfsService.MapWorkspace(Context.Workspaces.ApplicationWorkspace, ApplicationOptions.CurrentApplicationTeamProject.GenerationSettings.GenerationDirectory, ApplicationOptions.CurrentApplicationTeamProject.TeamProjectSetting.ProjectName, ApplicationOptions.CurrentApplicationTeamProject.TeamProjectSetting.BranchName);
                RegisterApplicationServerPath();

                if (!Context.Options.SourceControlOptions.TryOnly)
                {
                    Context.OutputManager.Inform("Creating a version label before build...");
                    // The pre-build label is created before the sources are fetched and is skipped
                    // for try-only runs.
                    TfsService.CreateLabel(versionControlServer, this._applicationServerPath, String.Format(ApplicationOptions.CurrentApplicationTeamProject.PreBuildLabelFormat, DateTime.Now), "Label created by a generation tool");
                }

                using (var timer = new WatchTimer(Context.OutputManager, "Getting latest Application sources..."))
                {
                    string serverPath = TfsService.GetServerPath(ApplicationOptions.CurrentApplicationTeamProject.TeamProjectSetting.ProjectName, ApplicationOptions.CurrentApplicationTeamProject.TeamProjectSetting.BranchName);
                    GetStatus status = TfsService.GetSources(Context.Workspaces.ApplicationWorkspace, serverPath, Context.Options.SourceControlOptions.GetApplicationVersionSpec(), true);

                    // Even one failed item aborts the run with a TfsException whose message
                    // includes the status text. The timer is still disposed by its using block.
                    if (status.NumFailures > 0)
                        throw new TfsException("Cannot get sources, reason:\n" + status);
                }
            }
            else
            {
                Context.Workspaces.ApplicationWorkspace = TfsService.GetDefaultWorkspace(versionControlServer, applicationWorkspaceName);
                if (Context.Workspaces.ApplicationWorkspace == null)
                {
                    Context.Workspaces.ApplicationWorkspace = TfsService.CreateWorkspace(versionControlServer, applicationWorkspaceName);
                    this._applicationServerPath = TfsService.MapWorkspace(Context.Workspaces.ApplicationWorkspace, ApplicationOptions.CurrentApplicationTeamProject.GenerationSettings.GenerationDirectory, ApplicationOptions.CurrentApplicationTeamProject.TeamProjectSetting.ProjectName, ApplicationOptions.CurrentApplicationTeamProject.TeamProjectSetting.BranchName);
                    RegisterApplicationServerPath();
                }
            }
        }

        /// <summary>
        /// Deletes every existing workspace with the given name and throws a TfsException at the
        /// first one that cannot be deleted, attaching that workspace under the "Workspace" data
        /// key. Workspaces deleted before the failure stay deleted.
        /// </summary>
        private static void CheckForPendingWorkspaces(VersionControlServer versionControlServer, string workspaceName)
        {
            var applictionWorkspaces = TfsService.GetWorkspaces(versionControlServer, workspaceName);
            if (applictionWorkspaces.Length > 0)
            {
                foreach (var workspace in applictionWorkspaces)
                {
                    if (!workspace.Delete())
                    {
                        var external = new TfsException("Unable to delete workspace " + workspace.Name);
                        external.Data.Add("Workspace", workspace);
                        throw external;
                    }
                }
            }
        }
    }
}
