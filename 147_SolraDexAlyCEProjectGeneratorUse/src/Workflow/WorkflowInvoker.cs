/*
 * Turns the choices on a generation view model into seven option objects, then runs the generation
 * workflow on a thread-pool thread. The options are opened inside a generation-context scope for
 * that run. Call order matters: SetCompleteGenerationOptions or
 * SetSingleComponentGenerationOptions must run before StartGenerationAsync. Either one overwrites
 * every option field, and the next run reads whatever was set last. AbortWorkflow cancels the
 * token that was handed to the workflow factory, and the next start replaces a cancelled source.
 * Each run also gets a fresh property bag, so values stored during one run do not reach the next.
 */
using System;
using System.Threading;
using System.Threading.Tasks;
using SolraDex.AlyCE.ProjectGenerator.CodeGeneration.GenerationOptions;
using SolraDex.AlyCE.ProjectGenerator.Model;
using SolraDex.AlyCE.ProjectGenerator.Model.Context;
using SolraDex.AlyCE.ProjectGenerator.Output;
using SolraDex.AlyCE.ProjectGenerator.UserInterface.ViewModels;
using SolraDex.AlyCE.ProjectGenerator.Workflows;

namespace SolraDex.AlyCE.ProjectGenerator.UserInterface.Workflow
{
    public class WorkflowInvoker : IWorkflowInvoker
    {
        /// <summary>
        /// Replaced when a run starts after AbortWorkflow has cancelled it, so every later workflow
        /// from this instance starts with a token that is not cancelled.
        /// </summary>
        private CancellationTokenSource _cancellationTokenSource;
        /// <summary>
        /// The seven option fields are rebuilt together by either Initialize method and read only
        /// in RunWorkflowAsync when the scope is opened.
        /// </summary>
        private CommandOptions _cmdGen;
        private CodeGenOptions _codeGen;
        private ContextGenOptions _ctxGen;
        private TestOptions _testExec;
        private SourceControlOptions _tfsGen;
        private WorkflowOptions _wrkfGen;
        private BuildOptions _buildOpt;
        /// <summary>
        /// Set by both Set methods and never cleared, so after the first Set call every later start
        /// reuses the last options given.
        /// </summary>
        private bool _isInitialized;

        public WorkflowInvoker()
        {
            _cancellationTokenSource = new CancellationTokenSource();
        }

        private async Task RunWorkflowAsync(
            TaskScheduler scheduler,
            IOutputManager outputManager,
            IPropertyBag propertyBag)
        {
            // The await sits inside the using block, so the scope is disposed only after
            // StartAsync's task has finished or thrown.
            using (
                GenerationContextScopeBuilder.CreateScope(_cmdGen, _codeGen, _ctxGen, _tfsGen, _wrkfGen, _buildOpt,
                                                          _testExec, outputManager, propertyBag))
            {
                // The scheduler wraps the synchronization context captured in
                // StartGenerationAsync, not this thread-pool thread. It is assigned after
                // CreateScope has run.
                GenerationContext.Current.SyncContext = scheduler;
                // The token is read from whichever source is current at this point; an abort
                // before this line still reaches the workflow through it.
                var workflow = WorkflowFactory.CreateWorkflow(_cancellationTokenSource.Token);
                await workflow.StartAsync();
            }
        }

        private void InitializeCompleteGenerationOptions(CompleteGenerationViewModel model)
        {
            _cmdGen = new CommandOptions();
            // With IsValidateModels on, this also sets ShouldGenerateViews below, so context
            // generation always comes with view generation in this path.
            _cmdGen.GenerateContext = model.IsValidateModels;
            var generateUI = model.IsGenerateUI;
            // Trace.Assert reports through the trace listeners when IsGenerateUI is true but does
            // not stop execution; the value is still ORed into GenerateCode.
            System.Diagnostics.Trace.Assert(generateUI == false, "generateUI == false");
            // Any one flag turns code generation on. For example, only IsCompile set gives
            // GenerateCode true while no project type is chosen below.
            _cmdGen.GenerateCode = model.IsGenerateModelBusiness || model.IsGenerateWebApi || generateUI || model.IsCompile;

            _codeGen = new CodeGenOptions();
            // Both boxes give Service|Model_Business|Test, and one box gives just its flag. With
            // neither, ProjectType keeps the default enum value of the new object.
            if (model.IsGenerateWebApi && model.IsGenerateModelBusiness)
                _codeGen.ProjectType = ProjectType.Service | ProjectType.Model_Business | ProjectType.Test;
            else if (model.IsGenerateWebApi)
                _codeGen.ProjectType = ProjectType.Service;
            else if (model.IsGenerateModelBusiness)
                _codeGen.ProjectType = ProjectType.Model_Business;

            _ctxGen = new ContextGenOptions();
            _ctxGen.ShouldGenerateViews = model.IsValidateModels;

            _wrkfGen = new WorkflowOptions();

            _tfsGen = new SourceControlOptions();
            // Every source-control flag is ANDed with IsTfsIntegration, so with integration off
            // all of them are false whatever the other boxes say.
            _tfsGen.DisableTfsIntegration = !model.IsTfsIntegration;
            _tfsGen.PerformCheckin = model.IsTfsIntegration && model.IsCheckInAlways;
            _tfsGen.GetApplication = model.IsTfsIntegration && model.IsTfsApplication;
            _tfsGen.DisableProjectMerge = model.IsTfsIntegration && model.IsDisableProjectMerge;
            _tfsGen.DisableSolutionMerge = model.IsTfsIntegration && model.IsDisableSolutionMerge;
            _tfsGen.ExecutePreGenerationLabel = model.IsTfsIntegration && model.IsPreGenerationLabel;
            _tfsGen.ExecutePostGenerationLabel = model.IsTfsIntegration && model.IsPostGenerationLabel;

            // With integration off, CheckInPolicy is left at default(CheckInPolicy) instead of
            // being computed.
            if (model.IsTfsIntegration)
            {
                _tfsGen.CheckInPolicy = CalculateCheckinPolicy(model.IsCheckInAlways, model.IsCheckInOnProjectError,
                                                               model.IsCheckInOnUnitTestProjectError,
                                                               model.IsCheckInOnUnitTestFailed);
            }

            _testExec = new TestOptions();
            _testExec.ExecuteUnitTests = model.IsExecuteUnitTests;

            _buildOpt = new BuildOptions();
            // The circular-dependency check overrides the compile boxes: with it on, Build and the
            // test-project build are both false even if IsCompile is set.
            if (model.IsVerifyCircularDependency)
            {
                _buildOpt.Build = false;
                _buildOpt.IncludeTestProjectInBuild = false;
                _buildOpt.VerifyCircularDependency = true;
            }
            else
            {
                _buildOpt.Build = model.IsCompile;
                _buildOpt.IncludeTestProjectInBuild = model.IsCompileTest;
                _buildOpt.VerifyCircularDependency = false;
            }
        }

        private void InitializeSingleComponentGenerationOptions(SingleComponentGenerationViewModel model)
        {
            _cmdGen = new CommandOptions();
            // A single-component run never generates context. Unlike the complete path, generateUI
            // is left out of GenerateCode here.
            _cmdGen.GenerateContext = false;
            var generateUI = model.IsGenerateUI;
            System.Diagnostics.Trace.Assert(generateUI == false, "generateUI == false");
            _cmdGen.GenerateCode = model.IsGenerateModelBusiness || model.IsGenerateWebApi || model.IsCompile;

            _codeGen = new CodeGenOptions();
            // Set only in this path; after SetCompleteGenerationOptions ComponentName is null.
            _codeGen.ComponentName = model.ComponentName;
            if (model.IsGenerateWebApi && model.IsGenerateModelBusiness)
                _codeGen.ProjectType = ProjectType.Service | ProjectType.Model_Business | ProjectType.Test;
            else if (model.IsGenerateWebApi)
                _codeGen.ProjectType = ProjectType.Service;
            else if (model.IsGenerateModelBusiness)
                _codeGen.ProjectType = ProjectType.Model_Business;

            // Left at its defaults, so ShouldGenerateViews is false.
            _ctxGen = new ContextGenOptions();

            _wrkfGen = new WorkflowOptions();

            _tfsGen = new SourceControlOptions();
            _tfsGen.DisableTfsIntegration = !model.IsTfsIntegration;
            _tfsGen.PerformCheckin = model.IsTfsIntegration && model.IsCheckInAlways;
            // This path reads IsGetLatestApplication where the complete path reads
            // IsTfsApplication.
            _tfsGen.GetApplication = model.IsTfsIntegration && model.IsGetLatestApplication;
            _tfsGen.DisableProjectMerge = model.IsTfsIntegration && model.IsDisableProjectMerge;
            _tfsGen.DisableSolutionMerge = model.IsTfsIntegration && model.IsDisableSolutionMerge;
            _tfsGen.ExecutePreGenerationLabel = model.IsTfsIntegration && model.IsPreGenerationLabel;
            _tfsGen.ExecutePostGenerationLabel = model.IsTfsIntegration && model.IsPostGenerationLabel;

            if (model.IsTfsIntegration)
            {
                _tfsGen.CheckInPolicy = CalculateCheckinPolicy(model.IsCheckInAlways, model.IsCheckInOnProjectError,
                                                               model.IsCheckInOnUnitTestProjectError,
                                                               model.IsCheckInOnUnitTestFailed);
            }

            _testExec = new TestOptions();
            // Unit tests are always off for a single component.
            _testExec.ExecuteUnitTests = false;

            _buildOpt = new BuildOptions();
            _buildOpt.Build = model.IsCompile;
            // The test project is built only when compiling at all: IsCompileTest with IsCompile
            // off gives false.
            _buildOpt.IncludeTestProjectInBuild = model.IsCompile && model.IsCompileTest;
            _buildOpt.VerifyCircularDependency = false;
        }

        /// <summary>
        /// CheckInAlways wins outright and ignores the other three flags. Otherwise each selected
        /// flag is ORed onto CheckInDefault. For example, projectError and unitTestFailed set gives
        /// CheckInDefault|CheckInOnProjectError|CheckInOnUnitTestFailed, and no flags gives
        /// CheckInDefault.
        /// </summary>
        private CheckInPolicy CalculateCheckinPolicy(bool isCheckInAlways, bool isCheckInOnProjectError,
                                                     bool isCheckInOnUnitTestProjectError, bool isCheckInOnUnitTestFailed)
        {
            CheckInPolicy checkInPolicy = CheckInPolicy.CheckInDefault;
            if (isCheckInAlways)
            {
                checkInPolicy = CheckInPolicy.CheckInAlways;
            }
            else
            {
                if (isCheckInOnProjectError)
                {
                    checkInPolicy |= CheckInPolicy.CheckInOnProjectError;
                }
                if (isCheckInOnUnitTestProjectError)
                {
                    checkInPolicy |= CheckInPolicy.CheckInOnUnitTestProjectError;
                }
                if (isCheckInOnUnitTestFailed)
                {
                    checkInPolicy |= CheckInPolicy.CheckInOnUnitTestFailed;
                }
            }
            return checkInPolicy;
        }

        /// <summary>
        /// Cancels the current source only. If no run is active, the next StartGenerationAsync sees
        /// the cancelled source and replaces it, so that run is not aborted.
        /// </summary>
        public void AbortWorkflow()
        {
            _cancellationTokenSource.Cancel();
        }

        public void SetCompleteGenerationOptions(CompleteGenerationViewModel viewModel)
        {
            InitializeCompleteGenerationOptions(viewModel);
            _isInitialized = true;
        }

        public void SetSingleComponentGenerationOptions(SingleComponentGenerationViewModel viewModel)
        {
            InitializeSingleComponentGenerationOptions(viewModel);
            _isInitialized = true;
        }

        public async Task StartGenerationAsync(IOutputManager outputManager)
        {
            // Thrown when neither Set method has been called on this instance.
            if (!_isInitialized) throw new InvalidOperationException();

            if (_cancellationTokenSource.IsCancellationRequested)
                _cancellationTokenSource = new CancellationTokenSource();

            // Must be called on a thread with a SynchronizationContext, such as the UI thread;
            // FromCurrentSynchronizationContext throws InvalidOperationException when there is
            // none.
            var scheduler = TaskScheduler.FromCurrentSynchronizationContext();

            // Task.Run moves the whole workflow off the calling thread; awaiting it passes any
            // workflow exception back to the caller.
            await Task.Run(async () => await RunWorkflowAsync(scheduler, outputManager, new GeneratorPropertyBag()));
        }


        #region Nested type: BuildOptions

        /// <summary>
        /// The nested option classes are plain property holders. Debug is never assigned in this
        /// class, so it stays false.
        /// </summary>
        private class BuildOptions : IBuildOptions
        {
            #region IBuildOptions Members

            public bool Build { get; set; }

            public bool IncludeTestProjectInBuild { get; set; }

            public bool VerifyCircularDependency { get; set; }

            public bool Debug { get; set; }

            #endregion
        }

        #endregion

        #region Nested type: CodeGenOptions

        private class CodeGenOptions : ICodeGenerationOptions
        {
            #region ICodeGenerationOptions Members

            public ProjectType ProjectType { get; set; }

            public string ComponentName { get; set; }

            #endregion
        }

        #endregion

        #region Nested type: CommandOptions

        private class CommandOptions : ICommandOptions
        {
            #region ICommandOptions Members

            public bool GenerateContext { get; set; }

            public bool GenerateCode { get; set; }

            #endregion
        }

        #endregion

        #region Nested type: ContextGenOptions

        private class ContextGenOptions : IContextGenerationOptions
        {
            #region IContextGenerationOptions Members

            public bool ShouldGenerateViews { get; set; }

            #endregion
        }

        #endregion

        #region Nested type: SourceControlOptions

        private class SourceControlOptions : ISourceControlOptions
        {
            #region ISourceControlOptions Members

            public bool DisableTfsIntegration { get; set; }

            public bool GetApplication { get; set; }

            /// <summary>
            /// Never assigned here, so it stays null for every run.
            /// </summary>
            public string GetApplicationMode { get; set; }

            public bool PerformCheckin { get; set; }

            public bool DisableSolutionMerge { get; set; }

            public bool DisableProjectMerge { get; set; }

            public bool ExecutePreGenerationLabel { get; set; }

            public bool ExecutePostGenerationLabel { get; set; }

            /// <summary>
            /// Always reads false, and the setter discards any value.
            /// </summary>
            public bool TryOnly { get { return false;} set { } }

            public CheckInPolicy CheckInPolicy { get; set; }

            #endregion
        }

        #endregion

        #region Nested type: TestOptions

        private class TestOptions : ITestExecutionOption
        {
            public bool ExecuteUnitTests { get; set; }
        }

        #endregion

        #region Nested type: WorkflowOptions

        /// <summary>
        /// Neither property is set by this class, so SendEmail and IsScheduledWorkflow are false on
        /// every run.
        /// </summary>
        private class WorkflowOptions : IScheduledWorkflowOption
        {
            #region IScheduledWorkflowOption Members

            public bool SendEmail { get; set; }

            public bool IsScheduledWorkflow { get; set; }

            #endregion
        }

        #endregion

        #region Nested type : GeneratorPropertyBag

        /// <summary>
        /// Backed by a plain Dictionary with no locking; one instance lives for a single run.
        /// </summary>
        private class GeneratorPropertyBag : IPropertyBag
        {
            private readonly System.Collections.Generic.Dictionary<string, object> _properties =
                new System.Collections.Generic.Dictionary<string, object>();

            #region IPropertyBag Members

            /// <summary>
            /// A missing key yields default(T), for example 0 for int. A stored value must unbox to
            /// exactly T: an int stored and read as long throws InvalidCastException. A null key
            /// throws from the dictionary.
            /// </summary>
            public T GetProperty<T>(string key)
            {
                object obj;
                if (!_properties.TryGetValue(key, out obj))
                {
                    obj = default(T);
                }
                return (T) obj;
            }

            /// <summary>
            /// Adds or overwrites, so the last value written under a key wins.
            /// </summary>
            public void SetProperty(string key, object value)
            {
                if (!_properties.ContainsKey(key))
                    _properties.Add(key, value);
                else
                    _properties[key] = value;
            }

            #endregion
        }

        #endregion
    }
}
