/*
 * Forms the business side of a long operation, generic over the entity type that holds its startup
 * parameters. Setup(LongOperation) stores the operation, builds the implementation object named by
 * BizDescription's activation info, links it back through OwnerBiz and calls its Initialize. Every
 * later phase uses that object, so Setup must come first. Execute, output issue, clean and close
 * each run extension hooks around the biz's own virtual step and the implementation's step.
 * Validation and working-folder setup gather messages and warnings into the current server
 * session; most failures there are logged instead of thrown.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel.DataAnnotations;
using System.IO;
using SolraDex.AlyCE.Common;
using SolraDex.AlyCE.Common.Authentication;
using SolraDex.AlyCE.Common.Configuration;
using SolraDex.AlyCE.Common.Diagnostics;
using SolraDex.AlyCE.Common.Messages;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Extension;
using SolraDex.AlyCE.DomainModel.Validations;
using SolraDex.AlyCE.LongOperationEngine.Extension;
using SolraDex.AlyCE.MetaData;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.Shared.Diagnostics;

namespace SolraDex.AlyCE.LongOperationEngine
{
    public abstract class BaseLongOperationBiz<TOpParams> : ILongOperationBiz
        where TOpParams : BaseEntity, new()
    {
        /// <summary>
        /// A static field of a generic class exists once per closed type, but every copy is
        /// initialized from the same framework log manager.
        /// </summary>
        protected static readonly ILogManager Logger = CommonLogManager.FrameworkInstance;

        protected abstract string MetaDataBizName { get; }

        /// <summary>
        /// Casts the operation's StartupParameter, so a parameter of another entity type throws
        /// InvalidCastException while a null one yields null. Operation must already be set by
        /// Setup.
        /// </summary>
        public TOpParams CustomParams
        {
            get
            {
                return (TOpParams)Operation.StartupParameter;
            }
        }

        /// <summary>
        /// OutputConfig, PrintConfig and QueryConfig read straight through to Operation, so
        /// replacing Operation.OutputConfig is seen here at once; InternalWorkingFolderInitialize
        /// relies on this.
        /// </summary>
        public OutputConfigRequest OutputConfig
        {
            get
            {
                return Operation.OutputConfig;
            }
        }

        public PrintConfigRequest PrintConfig
        {
            get
            {
                return Operation.PrintConfig;
            }
        }

        public QueryConfigInfoRequest QueryConfig
        {
            get
            {
                return Operation.QueryConfig;
            }
        }

        /// <summary>
        /// Assigned only by Setup(LongOperation), which rejects null.
        /// </summary>
        public LongOperation Operation { get; private set; }

        /// <summary>
        /// Created in InternalCreateImplementation and dereferenced without a null check by every
        /// phase method, by validation and by InternalCreateNewDTO.
        /// </summary>
        private ILongOpImplementation _currentImplementation;

        /// <summary>
        /// Wraps any factory failure in an exception naming the operation's Guid, keeping the
        /// original as inner exception, then gives the implementation a back-reference to this biz.
        /// </summary>
        internal void InternalCreateImplementation()
        {
            try
            {
                _currentImplementation = CreateImplementation();
            }
            catch (Exception ex)
            {
                throw new Exception(string.Format("Exception creating implementation for operation {0}", Operation.Id.OperationId), ex);
            }

            _currentImplementation.OwnerBiz = this;
        }

        public IBizDescriptor BizDescription { get; set; }

        /// <summary>
        /// Resolves the concrete class from
        /// BizDescription.DalDescriptor.TypeInfoDescriptor.Activation through FactoryBase. A null
        /// BizDescription returns null, while a null object or one that does not implement
        /// ILongOpImplementation throws.
        /// </summary>
        protected virtual ILongOpImplementation CreateImplementation()
        {
            if (BizDescription == null)
            {
                return null;
            }

            IActivationInfo classActivationInfo = BizDescription.DalDescriptor.TypeInfoDescriptor.Activation;
            object obj = FactoryBase.CreateInstance(classActivationInfo);

            if (obj == null)
            {
                throw new Exception(string.Format("Unable to create object {0}", classActivationInfo));
            }

            if (!(obj is ILongOpImplementation))
            {
                throw new Exception(string.Format("Declared object {0} was created successfull but is not of type ILongOpImplementation", classActivationInfo));
            }
            return (ILongOpImplementation)obj;
        }

        /// <summary>
        /// Explicit interface members like this one are the engine's entry points; the public
        /// virtual methods are the hooks derived classes override.
        /// </summary>
        void ILongOperationBiz.InternalInitializeSession()
        {
            InitializeSession();
        }

        public virtual  void InitializeSession()
        {
            
        }

        /// <summary>
        /// Runs in a fixed order: PreBizExecute, this biz's Execute, PreImplementationExecute, the
        /// implementation's Execute, then PostImplementationExecute. Nothing catches exceptions
        /// here, so a failure in any step skips every step after it, including the post hook.
        /// </summary>
        void ILongOperationBiz.InternalExecute()
        {
            // A new ExtensionEngine is built on each call and given the runtime type of the
            // derived biz, not BaseLongOperationBiz. Each hook gets its own LongOperationArgs
            // wrapping the same Operation.
            ILongExecuteExtender<TOpParams> longOpExecuteExtensionExecutor = ((IExtensionEngine)new ExtensionEngine()).CreateExtender<LongOpExecuteExtensionExecutor<TOpParams>, ILongExecuteExtender<TOpParams>, TOpParams>(GetType());
           longOpExecuteExtensionExecutor.PreBizExecute(new LongOperationArgs(Operation));

            Execute();

            longOpExecuteExtensionExecutor.PreImplementationExecute(new LongOperationArgs(Operation));

            _currentImplementation.Execute();

            longOpExecuteExtensionExecutor.PostImplementationExecute(new LongOperationArgs(Operation));
        }

        public virtual void Execute()
        {
            
        }

        /// <summary>
        /// Same three-hook pattern as InternalExecute, around OutputIssue: before the biz step,
        /// between the biz and the implementation, and after the implementation.
        /// </summary>
        void ILongOperationBiz.InternalOutputIssue()
        {
            ILongOpOutputIssueExtender<TOpParams> longOpOutputIssueExtensionExecutor = ((IExtensionEngine)new ExtensionEngine()).CreateExtender<LongOpOutputIssueExtensionExecutor<TOpParams>, ILongOpOutputIssueExtender<TOpParams>, TOpParams>(GetType());
           longOpOutputIssueExtensionExecutor.PreOutputIssue(new LongOperationArgs(Operation));

            OutputIssue();

            longOpOutputIssueExtensionExecutor.PreImplementationIssue(new LongOperationArgs(Operation));

            _currentImplementation.OutputIssue();

            longOpOutputIssueExtensionExecutor.PostImplementationIssue(new LongOperationArgs(Operation));
        }

        public virtual void OutputIssue()
        {
            
        }

        /// <summary>
        /// Same pattern for the clean phase: PreClean, Clean, PreImplementationClean, the
        /// implementation's Clean, then PostImplementationClean.
        /// </summary>
        void ILongOperationBiz.InternalClean()
        {
            ILongOpCleanExtender<TOpParams> longOpCleanExtensionExecutor = ((IExtensionEngine)new ExtensionEngine()).CreateExtender<LongOpCleanExtensionExecutor<TOpParams>, ILongOpCleanExtender<TOpParams>, TOpParams>(GetType());
           longOpCleanExtensionExecutor.PreClean(new LongOperationArgs(Operation));

            Clean();

            longOpCleanExtensionExecutor.PreImplementationClean(new LongOperationArgs(Operation));

            _currentImplementation.Clean();

            longOpCleanExtensionExecutor.PostImplementationClean(new LongOperationArgs(Operation));
        }

        public virtual void Clean()
        {

        }

        /// <summary>
        /// Same pattern for closing, with PreClose, PreImplementationClose and
        /// PostImplementationClose around the two CloseLongOperation calls.
        /// </summary>
        void ILongOperationBiz.InternalCloseLongOperation()
        {
            ILongOpCloseExtender<TOpParams> longOpCloseExtensionExecutor = ((IExtensionEngine)new ExtensionEngine()).CreateExtender<LongOpCloseExtensionExecutor<TOpParams>, ILongOpCloseExtender<TOpParams>, TOpParams>(GetType());
            longOpCloseExtensionExecutor.PreClose(new LongOperationArgs(Operation));

            CloseLongOperation();

            longOpCloseExtensionExecutor.PreImplementationClose(new LongOperationArgs(Operation));

            _currentImplementation.CloseLongOperation();

            longOpCloseExtensionExecutor.PostImplementationClose(new LongOperationArgs(Operation));
        }

        public virtual void CloseLongOperation()
        {

        }

        /// <summary>
        /// Collects results from four sources in this order: the extension validator, the parameter
        /// entity's own Validate, this biz's TryValidate and the implementation's TryValidate. Each
        /// source sits in its own try block, so a failing source is logged and skipped while the
        /// others still contribute. Results added before a throw stay in the list. With null
        /// CustomParams no source runs and an empty list is returned.
        /// </summary>
        IEnumerable<ValidationResult> ILongOperationBiz.InternalTryValidate()
        {
            var validationResults = new List<ValidationResult>();

            if (CustomParams != null)
            {
                try
                {
                    var customParamsValidation = ((ILongOpTryValidateExtender<TOpParams>)((IExtensionEngine)new ExtensionEngine()).CreateExtender<LongOpTryValidateExtensionExecutor<TOpParams>, ILongOpTryValidateExtender<TOpParams>, TOpParams>(GetType())).Validate(Operation);
                    AddPartialResult(validationResults, customParamsValidation);
                }
                catch (Exception e)
                {
                    if (BaseLongOperationBiz<TOpParams>.Logger.IsErrorEnabled())
                    {
                        BaseLongOperationBiz<TOpParams>.Logger.Error("InternalTryValidate: exception ignored", e);
                    }
                }

                try
                {
                    var customParamsValidation = new List<ValidationResult>();
                    CustomParams.Validate(customParamsValidation);
                    AddPartialResult(validationResults, customParamsValidation);
                }
                catch (Exception e)
                {
                    if (BaseLongOperationBiz<TOpParams>.Logger.IsErrorEnabled())
                    {
                        BaseLongOperationBiz<TOpParams>.Logger.Error("InternalTryValidate: exception ignored", e);
                    }
                }

                try
                {
                    var customTryValidate = TryValidate();
                    AddPartialResult(validationResults, customTryValidate);
                }
                catch (Exception e)
                {
                    if (BaseLongOperationBiz<TOpParams>.Logger.IsErrorEnabled())
                    {
                        BaseLongOperationBiz<TOpParams>.Logger.Error("InternalTryValidate: exception ignored", e);
                    }
                }

                try
                {
                    IEnumerable<ValidationResult> customImplTryValidate;
                    try
                    {
                        customImplTryValidate = _currentImplementation.TryValidate();

                    }
                    catch (Exception e)
                    {
                        // Only an exception thrown by the call itself becomes a ValidationResult
                        // carrying its message. If the override is an iterator method, its body
                        // runs during enumeration inside AddPartialResult, so its exceptions reach
                        // the outer catch and are only logged.
                        customImplTryValidate = new[] { new ValidationResult(e.Message) };
                    }

                    AddPartialResult(validationResults, customImplTryValidate);
                }
                catch (Exception e)
                {
                    if (BaseLongOperationBiz<TOpParams>.Logger.IsErrorEnabled())
                    {
                        BaseLongOperationBiz<TOpParams>.Logger.Error("InternalTryValidate: exception ignored", e);
                    }
                }
            }

            // Runs even when the list is empty; the same results are also returned to the caller.
            ValidationHelper.AddValidationErrorsToCurrentSession(validationResults);

            return validationResults;
        }

        /// <summary>
        /// A null sequence adds nothing; otherwise results are appended in the order the source
        /// yields them.
        /// </summary>
        private static void AddPartialResult(ICollection<ValidationResult> validationResults, IEnumerable<ValidationResult> customParamsValidation)
        {
            if (customParamsValidation == null)
            {
                return;
            }
            foreach (ValidationResult result in customParamsValidation)
            {
                validationResults.Add(result);
            }
        }

        /// <summary>
        /// The base yields no results; overrides add biz-specific checks.
        /// </summary>
        public virtual IEnumerable<ValidationResult> TryValidate()
        {
            yield break;
        }

        /// <summary>
        /// Calls the WorkingFolderInitialize hook outside the try block, so its exceptions reach
        /// the caller. Anything thrown by the path handling below is logged and ignored.
        /// </summary>
        void ILongOperationBiz.InternalWorkingFolderInitialize()
        {
            WorkingFolderInitialize();

            try
            {
                // A configuration already marked validated is left untouched, so paths are not
                // rechecked after a fully successful validation.
                if (OutputConfig != null && OutputConfig.IsPathValidated)
                {
                    if (BaseLongOperationBiz<TOpParams>.Logger.IsInfoEnabled())
                    {
                        BaseLongOperationBiz<TOpParams>.Logger.Info("'OutputConfig.IsPathValidated' = 'True': path validation skipped",  new object[0]);
                    }
                    return;
                }
                if (OutputConfig == null)
                {
                    Operation.OutputConfig = new OutputConfigRequest();
                }
                if (OutputConfig.OutputPaths == null)
                {
                    OutputConfig.OutputPaths = new List<string>();
                }
                // With no paths given, one folder named after the operation's Guid is added. It
                // goes under the temporary area for preview-only runs and under the regular
                // long-operation area otherwise.
                if (OutputConfig.OutputPaths.Count == 0)
                {
                    string path = Operation.Id.OperationId.ToString();
                    string path2;
                    if (OutputConfig.IsPreviewOnly)
                    {
                        path2 = Util.AppDataLongOperationTempFolder(path);
                    }
                    else
                    {
                        path2 = Util.AppDataLongOperationFolder(path);
                    }
                    OutputConfig.OutputPaths.Add(path2);
                }
                // Relative paths are rooted under the same area chosen by IsPreviewOnly; rooted
                // paths are kept as given. For example, a non-preview entry "reports" becomes
                // Path.Combine(Util.AppDataLongOperationFolder(null), "reports").
                for (int i = 0; i < OutputConfig.OutputPaths.Count; i++)
                {
                    string text = OutputConfig.OutputPaths[i];
                    if (!Path.IsPathRooted(text))
                    {
                        if (OutputConfig.IsPreviewOnly)
                        {
                            text = Path.Combine(Util.AppDataLongOperationTempFolder(null), text);
                        }
                        else
                        {
                            text = Path.Combine(Util.AppDataLongOperationFolder(null), text);
                        }
                    }
                    OutputConfig.OutputPaths[i] = text;
                }
                // Every path is checked even after one fails, so each inaccessible path yields its
                // own warning.
                bool allPathsValid = true;
                foreach (string path3 in OutputConfig.OutputPaths)
                {
                    if (!Util.VerifyPath(path3))
                    {
                        BaseLongOperationBiz<TOpParams>.AddWarning(string.Format("Path '{0}' cannot be accessed",  path3));
                        allPathsValid = false;
                    }
                }
                // Stays false when any path fails, so the next call repeats the whole check.
                OutputConfig.IsPathValidated = allPathsValid;
            }
            catch (Exception ex)
            {
                if (BaseLongOperationBiz<TOpParams>.Logger.IsErrorEnabled())
                {
                    BaseLongOperationBiz<TOpParams>.Logger.Error("InternalWorkingFolderInitialize: exception ignored", ex);
                }
            }
        }

        /// <summary>
        /// Throws ArgumentNullException for an empty message. Otherwise it logs at warn level when
        /// enabled and adds a Warning to ServerSession.Current.MessageBag, which lets
        /// InternalWorkingFolderInitialize report inaccessible paths without failing.
        /// </summary>
        private static void AddWarning(string message)
        {
            if (string.IsNullOrEmpty(message))
            {
                throw new ArgumentNullException("message");
            }
            if (BaseLongOperationBiz<TOpParams>.Logger.IsWarnEnabled())
            {
                BaseLongOperationBiz<TOpParams>.Logger.Warn(message);
            }
            Warning warning = new Warning(new ValidationResult(message));
            ServerSession.Current.MessageBag.AddMessage(warning);
        }

        public virtual void WorkingFolderInitialize()
        {
            
        }

        /// <summary>
        /// Needs Operation already set, because a factory failure reports Operation.Id.
        /// Setup(LongOperation) sets it and then calls this overload.
        /// </summary>
        void ILongOperationBiz.Setup()
        {
            InternalCreateImplementation();

            _currentImplementation.Initialize();
        }

        void ILongOperationBiz.Setup(LongOperation longOperation)
        {
            if (longOperation == null)
            {
                throw new Exception("Long operation in input è null, impossibile proseguire");
            }

            Operation = longOperation;

            ((ILongOperationBiz)this).Setup();
        }

        /// <summary>
        /// Needs Setup first, because the implementation supplies defaults. Required relations are
        /// initialized before any defaults are applied, and metadata defaults run after the
        /// implementation's.
        /// </summary>
        BaseEntity ILongOperationBiz.InternalCreateNewDTO()
        {
            TOpParams entity = new TOpParams();
            ((IEntity)entity).InitializeRequiredInternalRelations();

            _currentImplementation.ApplyInstanceDefaultsImplementation(entity);
                // consente all'implementazione di eseguire dei default sull'entity

            ((IEntity)entity).InitializeWithDefaults();
                // consente alla struttura generata di eseguire i setting dei default definiti 
                // in sede di meta dati

            return entity;
        }
    }
}
