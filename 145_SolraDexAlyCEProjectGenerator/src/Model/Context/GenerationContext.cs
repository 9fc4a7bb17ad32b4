/*
 * Holds the state of one generation run (options, property bag, result, output manager,
 * source-control workspaces and the current execution step) and makes one instance reachable
 * through the static Current. GenerationContextScope sets Current for the length of a using block
 * and restores the previous one on disposal, so scopes must be disposed in reverse order of
 * creation. Step changes go through ExecutionStepManager, which reports each actual change to the
 * configured IExecutionStepHandler. ExecutionContextIncrementer wraps a block so the step can
 * advance on entry and again when the block ends without an exception.
 */
using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using System.Threading.Tasks;
using SolraDex.AlyCE.ProjectGenerator.CodeGeneration.GenerationOptions;
using SolraDex.AlyCE.ProjectGenerator.Extension;
using SolraDex.AlyCE.ProjectGenerator.IO;
using SolraDex.AlyCE.ProjectGenerator.Output;
using SolraDex.AlyCE.ProjectGenerator.Workflows;

namespace SolraDex.AlyCE.ProjectGenerator.Model.Context
{
    internal class GenerationContext
    {
        private class Holder
        {
            public GenerationContext Context { get; set; }
        }

        private class InternalPropertyBag : IPropertyBag
        {
            /// <summary>
            /// Adds or overwrites, so the last value set for a key wins.
            /// </summary>
            public void SetProperty(string key, object value)
            {
                if(!_properties.ContainsKey(key))
                    _properties.Add(key,value);
                else
                    _properties[key] = value;
            }
            /// <summary>
            /// A missing key yields default(T), such as null or 0; a stored value of an
            /// incompatible type makes the cast throw InvalidCastException.
            /// </summary>
            public T GetProperty<T>(string key)
            {
                object o;
                if (_properties.TryGetValue(key,out o))
                    return (T)o;
                return default(T);
            }
            private readonly Dictionary<string, object> _properties = new Dictionary<string, object>(); 
        }

        /// <summary>
        /// Default handler that ignores step changes until a real one is assigned through
        /// StepHandler.
        /// </summary>
        private class NullStepHandler : IExecutionStepHandler
        {
            public void HandleStep(ExecutionContext current, ExecutionContext previous)
            {}
        }

        private readonly ExecutionStepManager _stepManager;
        /// <summary>
        /// Static and not per-thread, so one holder is shared by every caller; CurrentHolder
        /// creates it on first access.
        /// </summary>
        private static Holder _currentContext;


        public GenerationContext(IPropertyBag bag)
        {
            // A null bag falls back to a private dictionary-backed one, so GetProperty and
            // SetProperty always have a target.
            PropertyBag = bag ?? new InternalPropertyBag() ;
            Options = new GenerationOptionsAggregate();
            Workspaces = new TfsWorkspaces();
            Result = new CodeGenerationResult();
            _stepManager = new ExecutionStepManager(new NullStepHandler());
        }

        public CodeGenerationResult Result { get; set; }

        public static GenerationContext Current
        {
            get { return CurrentHolder.Context; }
            set { CurrentHolder.Context = value; }

        }

        private static Holder CurrentHolder
        {
            get
            {
                return _currentContext ?? (_currentContext = new Holder());
            }
        }

        public IExecutionStepHandler StepHandler
        {
            get { return _stepManager.StepHandler; }
            set { _stepManager.StepHandler = value;  }
        }

        IPropertyBag PropertyBag { get; set; }

        public T GetProperty<T>(string key)
        {
            return PropertyBag.GetProperty<T>(key);
        }

        public void SetProperty(string key,object value)
        {
            PropertyBag.SetProperty(key, value);
        }

        public IOutputManager OutputManager { get; set; }
        public bool IsServerWorkflow { get; set; }
        public IFileDeletionStrategy FileDeletionStrategy { get; set; }
        public TaskScheduler SyncContext { get; set; }

        public TfsWorkspaces Workspaces { get; private set; }

        public GenerationOptionsAggregate Options { get; private set; }

        public void ChangeCurrentExecutionContext(ExecutionContext current)
        {
            _stepManager.ChangeCurrentExecutionContext(current);
        }

        public void IncrementExecutionContext()
        {
            _stepManager.IncrementExecutionContext();
        }

        public ExecutionContext CurrentStep { get { return _stepManager.CurrentStep; } }
    }

    internal class TfsWorkspaces
    {
        public Microsoft.TeamFoundation.VersionControl.Client.Workspace ApplicationWorkspace { get; set; }
        public Microsoft.TeamFoundation.VersionControl.Client.Workspace InfrastructureWorkspace { get; set; }
    }

    internal class ExecutionStepManager
    {
        private ExecutionContext _currentStep;

        public ExecutionStepManager(IExecutionStepHandler stepHandler)
        {
            StepHandler = stepHandler;
        }

        public IExecutionStepHandler StepHandler { get; set; }

        public ExecutionContext CurrentStep
        {
            get { return _currentStep; }
            private set
            {
                // Setting the same step again does nothing, so the handler sees each change once,
                // with the step being left passed as previous.
                if (value != _currentStep)
                {
                    var previous = _currentStep;
                    _currentStep = value;
                    StepHandler.HandleStep(value, previous);
                }
            }
        }

        internal void ChangeCurrentExecutionContext(ExecutionContext current)
        {
            CurrentStep = current;
        }

        public void IncrementExecutionContext()
        {
            // Moves to whatever the current step's Increment() returns, through the same change
            // check as any other assignment.
            ChangeCurrentExecutionContext(CurrentStep.Increment());
        }
    }

    public sealed class GenerationContextScope : IDisposable
    {
        private static GenerationContextScope _currentScope;

        /// <summary>
        /// Field initializers run before the constructor body, so these capture the context and
        /// scope that were active before PushContext replaces them.
        /// </summary>
        private readonly GenerationContext _originalContext = GenerationContext.Current;
        private readonly GenerationContextScope _originalScope = _currentScope;

        private GenerationContext _currentContext;
        private bool _disposed;

        internal GenerationContextScope(GenerationContext context)
        {
            PushContext(context);
        }

        public void Dispose()
        {
            if (_disposed)
            {
                return;
            }
            // Marking disposed before popping makes a second Dispose a no-op instead of a second
            // pop.
            _disposed = true;
            PopContext();
        }

        private void PushContext(GenerationContext context)
        {
            _currentContext = context;
            _currentScope = this;
            GenerationContext.Current = _currentContext;
        }

        private void PopContext()
        {
            // Both checks throw when scopes are disposed out of order, or when Current was changed
            // inside the scope by something other than a scope.
            if (_currentScope != this)
            {
                throw new InvalidOperationException();
            }
            if (GenerationContext.Current != _currentContext)
            {
                throw new InvalidOperationException();
            }
            _currentScope = _originalScope;
            GenerationContext.Current = _originalContext;
        }
    }

    internal class GenerationOptionsAggregate
    {
        public ICodeGenerationOptions CodeGenerationOptions { get; set; }
        public IContextGenerationOptions ContextGenerationOptions { get; set; }
        public ISourceControlOptions SourceControlOptions { get; set; }
        public IScheduledWorkflowOption WorkFlowOptions { get; set; }
        public ITestExecutionOption TestOptions { get; set; }
        public IBuildOptions BuildOptions { get; set; }
    }

    internal class ExecutionContextIncrementer : IDisposable
    {
        private readonly ExecutionContext _finish;

        /// <summary>
        /// With doubleIncrement and no start step, the step is incremented on entry; with a start
        /// step it jumps there instead; with doubleIncrement false, entry leaves the step alone.
        /// The exit step is computed here from the step current at this point, so a change made
        /// inside the block does not alter where Dispose moves to.
        /// </summary>
        public ExecutionContextIncrementer(bool doubleIncrement = true,ExecutionContext startExecutionContext = ExecutionContext.None)
        {
            if (doubleIncrement)
            {
                if (startExecutionContext == ExecutionContext.None)
                    GenerationContext.Current.IncrementExecutionContext();
                else
                    GenerationContext.Current.ChangeCurrentExecutionContext(startExecutionContext);
            }

            _finish = GenerationContext.Current.CurrentStep.Increment();
        }

        public void Dispose()
        {
            // These two calls report an exception currently being propagated; only when neither is
            // set, meaning the using block ended normally, does the step move to the exit step, so
            // a failing block leaves the step where the failure happened.
            if (Marshal.GetExceptionPointers() == IntPtr.Zero && Marshal.GetExceptionCode() == 0)
            {
                GenerationContext.Current.ChangeCurrentExecutionContext(_finish);
            }
        }
    }
}
