/*
 * Drives a generation run and supplies the version-control helpers its subclasses use. StartAsync
 * prepares the shared GenerationContext.Current (start time, default deletion strategy, step
 * handler), refreshes ApplicationOptions, lets the subclass build its working folders and
 * registers folder variables. It then runs the subclass body inside an execution-context scope,
 * refreshes options again, clears variables, may send a result mail and reports a final status.
 * Errors from the body and the mail are caught and recorded rather than rethrown. The connection
 * helpers turn configuration into connection requests, attach workspaces to the context and
 * register server-path variables, while WorkflowStepHandler checks cancellation and runs the
 * commands tied to an execution context.
 */
using System;
using System.Configuration;
using System.Diagnostics;
using System.Linq;
using System.Threading;
using System.Threading.Tasks;
using log4net;
using Microsoft.TeamFoundation.Client;
using Microsoft.TeamFoundation.VersionControl.Client;
using SolraDex.AlyCE.Common.Authentication;
using SolraDex.AlyCE.ProjectGenerator.Config;
using SolraDex.AlyCE.ProjectGenerator.Exceptions;
using SolraDex.AlyCE.ProjectGenerator.IO;
using SolraDex.AlyCE.ProjectGenerator.Messaging;
using SolraDex.AlyCE.ProjectGenerator.Model;
using SolraDex.AlyCE.ProjectGenerator.Model.Context;
using SolraDex.AlyCE.ProjectGenerator.Model.Process;
using SolraDex.AlyCE.ProjectGenerator.Output;
using SolraDex.AlyCE.ProjectGenerator.Services;
using SolraDex.AlyCE.ProjectGenerator.Tasks;
using SolraDex.AlyCE.ProjectGenerator.Utils;
using SolraDex.AlyCE.Services;
using ExecutionContext = SolraDex.AlyCE.ProjectGenerator.Model.ExecutionContext;

namespace SolraDex.AlyCE.ProjectGenerator.Workflows
{
    public abstract class WorkflowBase : IWorkflow
    {
        /// <summary>
        /// Token shared by StartAsync, the tasks run by subclasses and the step handlers created by
        /// CreateStepHandler.
        /// </summary>
        protected readonly CancellationToken CancellationToken;
        /// <summary>
        /// Created once per workflow and subscribed to each version-control server the connect
        /// methods open, so notifications from both servers go to the same output manager.
        /// </summary>
        private readonly TfsMessageHandler _tfsMessageHandler;

        /// <summary>
        /// Reads the ambient current context on each access; the workflow stores no context of its
        /// own.
        /// </summary>
        internal GenerationContext Context
        {
            get { return GenerationContext.Current; }
        }

        internal WorkflowBase(CancellationToken cancellationToken)
        {
            CancellationToken = cancellationToken;
            // Construction fails with ConfigurationException when the configured working directory
            // does not exist; the constructor also reads Context.OutputManager, so
            // GenerationContext.Current must already be available.
            Check.ThrowIf<ConfigurationException>(!ApplicationOptions.GlobalSettings.WorkingDir.ExistLocation(),
                string.Format("Directory {0} does not exist, change the app.config",
                    ApplicationOptions.GlobalSettings.WorkingDir));

            _tfsMessageHandler = new TfsMessageHandler(Context.OutputManager);

            ((IDesignPropertiesSet) FrameworkServices.DesignProperties).IsDesignMode = true;
        }

        public async Task StartAsync()
        {
            // Set by every path that reports a failure, including a failed mail; cancellation
            // leaves it false, so the final status then comes from the result's errors and
            // warnings.
            bool exceptionThrown = false;

            try
            {
                // Ends the run before any context state is touched when cancellation was already
                // requested.
                CancellationToken.ThrowIfCancellationRequested();
                Context.SetProperty("StartTime", DateTime.Now);
                // Default strategy for every run; StartWorkflowInternal may replace it with a
                // connected one.
                Context.FileDeletionStrategy = new DisconnectedFileDeletionStrategy();
                Context.StepHandler = CreateStepHandler();
                ApplicationOptions.Refresh();
                // BuildWorkingDirectory must follow Refresh and precede SetupVariables, because
                // the variables read the WorkingDir and InfrastructureDir values it computes.
                BuildWorkingDirectory();
                SetupVariables();

                using (new ExecutionContextIncrementer(true, ExecutionContext.None))
                {
                    StartWorkflowInternal();
                }

                //changed after execution to force reloading in case of changed by some tasks
                ApplicationOptions.Refresh();
            }
            catch (OperationCanceledException)
            {
                // Cancellation is reported only as a warning and does not count as a failure.
                Context.OutputManager.Inform("Generation Workflow stopped...", PriorityLevel.Warning);
            }
            catch (GeneratorException ge)
            {
                // GeneratorException is caught before the general case and is reported by its
                // message only.
                exceptionThrown = true;
                NotifyException(ge, true);
            }
            catch (Exception ex)
            {
                exceptionThrown = true;
                // Any other exception is reported with its full text behind a fixed prefix.
                NotifyException(ex, false, string.Format("Unexpected exception {0}{1}", Environment.NewLine, ex));
            }

            // Reached whatever the outcome, since every exception from the body is caught above.
            GenerationVariableResolver.Clear();

            // TryOnly takes precedence, so no mail goes out even for a server workflow.
            if (GenerationContext.Current.Options.SourceControlOptions.TryOnly)
            {
                //do not send mail in try only
            }
            else if (ApplicationOptions.Messaging.SendMailEnabled &&
                     GenerationContext.Current.IsServerWorkflow)
            {
                try
                {
                    // Mail is sent only for server workflows with mailing enabled; a failure here
                    // marks the run as not completed even when generation itself succeeded.
                    await ComposeAndSendMail(CancellationToken);
                }
                catch (Exception ex)
                {
                    exceptionThrown = true;
                    NotifyException(ex, false,
                        string.Format("Unexpected exception while sending email {0}{1}", Environment.NewLine, ex));
                }
            }

            if (!exceptionThrown)
            {
                // Errors outrank warnings, so a run with both reports completion with errors.
                if (Context.Result.HasErrors)
                    Context.OutputManager.Inform("Generation Workflow completed with errors...", PriorityLevel.Error);
                else if (Context.Result.HasWarnings)
                    Context.OutputManager.Inform("Generation Workflow completed with warnings...", PriorityLevel.Warning);
                else
                    Context.OutputManager.Inform("Generation Workflow completed successfully...", PriorityLevel.Info);
            }
            else
            {
                Context.OutputManager.Inform("Generation Workflow not completed...", PriorityLevel.Error);
            }
        }

        /// <summary>
        /// Announces the mail and delegates composing and sending to MailComposer; nothing from the
        /// run is passed to the composer here.
        /// </summary>
        private static async Task ComposeAndSendMail(CancellationToken cancellationToken)
        {
            GenerationContext.Current.OutputManager.Inform("Sending mail message with execution result...",
                PriorityLevel.Info);
            var composer = new MailComposer();
            await
                composer.ComposeMailAndSendAsync();
        }

        /// <summary>
        /// Publishes the two local folders as ApplicationFolder and InfrastructureFolder; both
        /// values must already be final, so this runs after BuildWorkingDirectory.
        /// </summary>
        private static void SetupVariables()
        {
            GenerationVariableResolver.Register(new GenerationVariable("ApplicationFolder",
                ApplicationOptions.GlobalSettings.WorkingDir));
            GenerationVariableResolver.Register(new GenerationVariable("InfrastructureFolder",
                ApplicationOptions.GlobalSettings.InfrastructureDir));
        }

        protected abstract void BuildWorkingDirectory();
        protected abstract void StartWorkflowInternal();

        /// <summary>
        /// Succeeds only when a current server session already exists; no login is attempted here.
        /// Otherwise a warning is shown, an error is added to the given result and false is
        /// returned.
        /// </summary>
        protected bool CreateSession(CodeGenerationResult workflowResult)
        {
            Context.OutputManager.Inform("Authenticating into Metadata DB...", PriorityLevel.Info);

            ServerSession session = ServerSession.Current;
            bool authenticated = session != null;

            if (authenticated)
            {
                // Clears the messages held by the existing session before the run uses it.
                session.MessageBag.ClearMessages(true);
                Context.OutputManager.Inform("Authenticating into Metadata DB succeeded", PriorityLevel.Debug);
            }
            else
            {
                Context.OutputManager.Inform("Authenticating into Metadata DB failed", PriorityLevel.Warning);
                workflowResult.AddMessage(new CodeGenerationError {Message = "Authenticating into Metadata DB failed"});
            }

            return authenticated;
        }

        /// <summary>
        /// Teardown consists only of tidying the fixed folder tree below; InteractiveWorkflow calls
        /// it from its finally block.
        /// </summary>
        protected void DestroySession()
        {
            TryRemoveJalvotroEnterpriseFrameworkNetFolderIfExistsButEmpty();
        }

        /// <summary>
        /// Walks from the deepest folder up to its root-level parent, deleting each level that
        /// holds no files in its whole subtree; e.g. with the path root "C:\" it checks "C:\Jalvotro
        /// Enterprise/FRAMEWORK/NET", then "C:\Jalvotro Enterprise/FRAMEWORK", then "C:\Jalvotro
        /// Enterprise".
        /// </summary>
        private static void TryRemoveJalvotroEnterpriseFrameworkNetFolderIfExistsButEmpty()
        {
            try
            {
                // The tree sits at the root of the drive that holds the current directory.
                var root = System.IO.Path.GetPathRoot(Environment.CurrentDirectory);
                var split = "Jalvotro Enterprise/FRAMEWORK/NET".Split('/');
                Debug.Assert(split.Length == 3, "split.Length == 3");
                // i counts down from 3, so the deepest folder is handled first and can be removed
                // before its parent is checked.
                for (int i = 3; i > 0; i--)
                {
                    var separator = new string('/', 1);
                    var join = string.Join(separator, split.Take(i));
                    var path = System.IO.Path.Combine(root, join);
                    // Counts files in all subfolders, so empty subfolders do not count;
                    // Directory.Delete is not recursive, though, and throws IOException when a
                    // folder still has subfolders. A missing folder makes GetFiles throw, which
                    // ends the walk in the catch below.
                    string[] dirs = System.IO.Directory.GetFiles(path, "*", System.IO.SearchOption.AllDirectories);
                    if (!dirs.Any())
                        System.IO.Directory.Delete(path);
                }
            }
            catch (Exception ex)
            {
                // Any failure is only printed to the console and ends the walk, so it never
                // propagates out of DestroySession.
                Console.WriteLine(ex);
            }
        }

        /// <summary>
        /// Reports an exception to the output and records an error in the result; application
        /// exceptions show just their message, others show customMessage or, when that is null, the
        /// full exception text.
        /// </summary>
        private void NotifyException(Exception exception, bool isApplicationException, string customMessage = null)
        {
            try
            {
                if (isApplicationException)
                {
                    Context.OutputManager.Inform(exception.Message, PriorityLevel.Error);
                }
                else
                {
                    Context.OutputManager.Inform(customMessage ?? exception.ToString(), PriorityLevel.Error);
                }

                Context.Result.AddMessage(new CodeGenerationError() {Message = customMessage});
            }
            catch (Exception ex)
            {
                // If reporting itself fails, that failure is written as two more error lines
                // instead of escaping from the catch blocks of StartAsync.
                Context.OutputManager.Inform("Unexpected exception while notify an exception", PriorityLevel.Error);
                Context.OutputManager.Inform(ex.ToString(), PriorityLevel.Error);
            }
        }

        protected void SubscribeVersionControlEvents(VersionControlServer versionControl)
        {
            _tfsMessageHandler.SubscriveVersionControlNotifications(versionControl);
        }

        /// <summary>
        /// Builds the application server request from the current application project settings; the
        /// custom user name, password and domain are copied whatever the login type.
        /// </summary>
        protected static TfsConnectionRequest GetTfsApplicationConnectionRequest()
        {
            var request = new TfsConnectionRequest
            {
                ConnectionMode = ApplicationOptions.CurrentApplicationTeamProject.Login.LoginType,
                Server = ApplicationOptions.CurrentApplicationTeamProject.TeamProjectSetting.ServerAddress,
                ProjectCollection = ApplicationOptions.CurrentApplicationTeamProject.TeamProjectSetting.ProjectCollectionName,
                ProjectName = ApplicationOptions.CurrentApplicationTeamProject.TeamProjectSetting.ProjectName
            };

            request.UserInfo.UserName = ApplicationOptions.CurrentApplicationTeamProject.Login.CustomLogin.UserName;
            request.UserInfo.Password = ApplicationOptions.CurrentApplicationTeamProject.Login.CustomLogin.Password;
            request.UserInfo.Domain = ApplicationOptions.CurrentApplicationTeamProject.Login.CustomLogin.Domain;

            return request;
        }

        /// <summary>
        /// Same shape as the application request, read from the infrastructure settings instead.
        /// </summary>
        protected static TfsConnectionRequest GetTfsInfrastructureConnectionRequest()
        {
            var request = new TfsConnectionRequest
            {
                ConnectionMode = ApplicationOptions.Tfs.InfrastructureSettings.Login.LoginType,
                Server = ApplicationOptions.Tfs.InfrastructureSettings.TeamProjectSetting.ServerAddress,
                ProjectCollection = ApplicationOptions.Tfs.InfrastructureSettings.TeamProjectSetting.ProjectCollectionName,
                ProjectName = ApplicationOptions.Tfs.InfrastructureSettings.TeamProjectSetting.ProjectName
            };

            request.UserInfo.UserName = ApplicationOptions.Tfs.InfrastructureSettings.Login.CustomLogin.UserName;
            request.UserInfo.Password = ApplicationOptions.Tfs.InfrastructureSettings.Login.CustomLogin.Password;
            request.UserInfo.Domain = ApplicationOptions.Tfs.InfrastructureSettings.Login.CustomLogin.Domain;

            return request;
        }

        protected VersionControlServer ConnectToApplication(string workspaceName)
        {
            // Opens the application server, routes its notifications to the message handler, and
            // takes the named default workspace, creating one when none exists.
            Context.OutputManager.Inform("Connecting to Application TFS server...", PriorityLevel.Info);

            TfsTeamProjectCollection tfsCollection = TfsService.GetTeamProjectCollection(GetTfsApplicationConnectionRequest());
            VersionControlServer versionControl = TfsService.GetVersionControlServer(tfsCollection,
                ApplicationOptions.CurrentApplicationTeamProject.TeamProjectSetting.ProjectName);

            SubscribeVersionControlEvents(versionControl);

            Context.Workspaces.ApplicationWorkspace = TfsService.GetDefaultWorkspace(versionControl, workspaceName) ??
                                                      TfsService.CreateWorkspace(versionControl, workspaceName);
            // Refresh and the workstation cache update come before mapping the working directory
            // to a server path, which relies on that workspace's mappings.
            Context.Workspaces.ApplicationWorkspace.Refresh();
            Workstation.Current.EnsureUpdateWorkspaceInfoCache(versionControl, Context.Workspaces.ApplicationWorkspace.OwnerName);
            try
            {
                // Uses Register here, while RegisterApplicationServerPath uses Override for the
                // same variable name.
                GenerationVariableResolver.Register(new GenerationVariable("ApplicationServerPath",
                    Context.Workspaces.ApplicationWorkspace.GetServerItemForLocalItem(
                        ApplicationOptions.GlobalSettings.WorkingDir)));
            }
            catch (MappingException ex)
            {
                // An unmapped working directory is only a warning, and the variable is then not
                // registered.
                Context.Result.AddMessage(new CodeGenerationWarning() {Message = string.Format("Cannot get server path of {0}, an exception was thrown\n{1}", ApplicationOptions.GlobalSettings.WorkingDir, ex)});
            }

            return versionControl;
        }

        protected VersionControlServer ConnectToInfrastructure(string workspaceName)
        {
            Context.OutputManager.Inform("Connecting to Infrastructure TFS server...", PriorityLevel.Info);

            TfsTeamProjectCollection tfsCollection = TfsService.GetTeamProjectCollection(GetTfsInfrastructureConnectionRequest());
            VersionControlServer versionControl = TfsService.GetVersionControlServer(tfsCollection,
                ApplicationOptions.Tfs.InfrastructureSettings.TeamProjectSetting.ProjectName);

            SubscribeVersionControlEvents(versionControl);

            // Unlike the application side, no workspace is created here; with none found,
            // InfrastructureWorkspace stays null and no InfrastructureServerPath variable is
            // registered.
            Context.Workspaces.InfrastructureWorkspace = TfsService.GetDefaultWorkspace(versionControl, workspaceName);
            if (Context.Workspaces.InfrastructureWorkspace != null)
            {
                Context.Workspaces.InfrastructureWorkspace.Refresh();
                Workstation.Current.EnsureUpdateWorkspaceInfoCache(versionControl, Context.Workspaces.InfrastructureWorkspace.OwnerName);
                RegisterInfrastructureServerPath();
            }
            return versionControl;
        }

        /// <summary>
        /// Subclasses may return their own handler; StartAsync stores it in the context before the
        /// subclass body runs.
        /// </summary>
        protected virtual IExecutionStepHandler CreateStepHandler()
        {
            return new WorkflowStepHandler(CancellationToken);
        }

        protected void RegisterApplicationServerPath()
        {
            try
            {
                // ApplicationWorkspace must already be set, since only MappingException is caught;
                // a mapping failure becomes a warning.
                GenerationVariableResolver.Override(new GenerationVariable("ApplicationServerPath", Context.Workspaces.ApplicationWorkspace.GetServerItemForLocalItem(ApplicationOptions.GlobalSettings.WorkingDir)));
            }
            catch (MappingException ex)
            {
                Context.Result.AddMessage(new CodeGenerationWarning() { Message = string.Format("Cannot get server path of {0}, an exception was thrown\n{1}", ApplicationOptions.GlobalSettings.WorkingDir, ex) });
            }
        }

        protected void RegisterInfrastructureServerPath()
        {
            try
            {
                // Infrastructure counterpart mapping InfrastructureDir; InfrastructureWorkspace
                // must be non-null, since only MappingException is caught.
                GenerationVariableResolver.Override(new GenerationVariable("InfrastructureServerPath",
                                                                 Context.Workspaces.InfrastructureWorkspace.
                                                                     GetServerItemForLocalItem(
                                                                         ApplicationOptions.GlobalSettings.
                                                                                            InfrastructureDir)));
            }
            catch (MappingException ex)
            {
                Context.Result.AddMessage(new CodeGenerationWarning() { Message = string.Format("Cannot get server path of {0}, an exception was thrown\n{1}", ApplicationOptions.GlobalSettings.InfrastructureDir, ex) });
            }
        }

        /// <summary>
        /// Handler stored in the context; it receives the current and previous execution context
        /// for each step.
        /// </summary>
        protected class WorkflowStepHandler : IExecutionStepHandler
        {
            private readonly CancellationToken _cancellationToken;

            public WorkflowStepHandler(CancellationToken cancellationToken)
            {
                _cancellationToken = cancellationToken;
            }

            public virtual void HandleStep(ExecutionContext current, ExecutionContext previous)
            {
                // Cancellation surfaces here as OperationCanceledException before any command of
                // the step runs.
                _cancellationToken.ThrowIfCancellationRequested();

                // Whether the run already has errors is passed to both the check and the
                // execution, so the commands chosen can differ once errors exist.
                if (current.ExistCommandsForExecutionContext(GenerationContext.Current.Result.HasErrors))
                {
                    using (
                        new WatchTimer(GenerationContext.Current.OutputManager,
                            string.Format("Start execution of {0} commands...", current),
                            "Execution of commands completed in {0}...", PriorityLevel.Info,
                            PriorityLevel.Info))
                    {
                        foreach (
                            CommandExecutionResult result in
                                current.ExecuteCommandsForExecutionContext(GenerationContext.Current.Result.HasErrors))
                        {
                            // Failed commands are only logged as warnings; nothing is added to the
                            // result here.
                            if (result.Success)
                                GenerationContext.Current.OutputManager.Inform(result.ToString(), PriorityLevel.Info);
                            else
                                GenerationContext.Current.OutputManager.Inform(result.ToString(),
                                    PriorityLevel.Warning);
                        }
                    }
                }
            }
        }
    }
}
