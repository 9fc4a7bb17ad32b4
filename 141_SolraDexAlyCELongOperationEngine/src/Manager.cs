/*
 * Public entry point of the engine: starts and stops the executor and accepts new long operations.
 * A new operation is built from the caller's parameters, given session settings through a
 * ServerSessionLongOperationSessionConfig, and checked by ValidateManager. It is then persisted
 * through Repository and marked ToBeExecuted by QueueManager, and the executor's periodic timer
 * later picks it up. Failing validation is not an error: the result comes back with IsEnqueued
 * false and no operation.
 */
using System;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.Shared.Diagnostics;

namespace SolraDex.AlyCE.LongOperationEngine
{
    public class Manager
    {
        #region Private Constants and Variables
        private static readonly object Lock = new object();
        private static readonly ILogManager Logger = FrameworkServices.Logger;
        #endregion

        #region Construction and Destruction
        private static Manager _current;

        public static Manager Current
        {
            get
            {
                if (_current == null)
                {
                    lock (Lock)
                    {
                        if (_current == null)
                        {
                            _current = new Manager();
                        }
                    }
                }

                return _current;
            }
        }

        private Manager()
        {
        }
        #endregion

        public void StartManager()
        {
            ExecutorManager.Current.StartExecutorManager();
        }

        public void StopManager()
        {
            ExecutorManager.Current.StopExecutorManager();
        }

        /// <summary>
        /// Shorthand for an immediate, non-exclusive operation with an empty description and no
        /// query, print or output configuration.
        /// </summary>
        public StartOperationResult StartNewLongOperation(string elaborationName, BaseEntity customLongOperationServiceParameters)
        {
            return StartNewLongOperation(elaborationName, true, false, string.Empty, customLongOperationServiceParameters, null, null, null);
        }

        /// <summary>
        /// Exceptions from building or starting the operation are logged and rethrown unchanged; a
        /// validation failure is reported only through the returned result.
        /// </summary>
        public StartOperationResult StartNewLongOperation(string elaborationName, bool immediateExecution, bool isExclusiveExecutionRequest, string userDescription, BaseEntity customLongOperationServiceParameters, QueryConfigInfoRequest queryConfigRequest, PrintConfigRequest printConfigRequest, OutputConfigRequest outputConfigRequest)
        {
            try
            {
                if (Logger.IsDebugEnabled()) Logger.Debug("StartNewLongOperation ElaborationName:{0} ImmediateExecution {1}, UserDescription {2}", elaborationName, immediateExecution, userDescription);

                var operation = LongOperation.CreateEmpty(elaborationName, immediateExecution, customLongOperationServiceParameters);
                operation.IsExclusiveExecutionRequest = isExclusiveExecutionRequest;
                operation.QueryConfig = queryConfigRequest;
                operation.PrintConfig = printConfigRequest;
                operation.OutputConfig = outputConfigRequest;
                operation.Description = userDescription;

                return StartLongOperation(operation);
            }
            catch (Exception ex)
            {
                if (Logger.IsErrorEnabled()) Logger.Error("StartNewLongOperation exception", ex);
                throw;
            }
        }
        [Obsolete("Non sarebbe da usare...",false)]
        public LongOperation GetLongOperation(LongOperationId operationId)
        {
            if (operationId == null) throw new ArgumentNullException("operationId");

            return Repository.Current.Read(operationId);
        }
        public StartOperationResult StartLongOperation(LongOperation operation)
        {
            // This public overload always uses the server-session config; the private overload
            // accepts any ILongOperationSessionConfig.
            ILongOperationSessionConfig sessionConfig = new ServerSessionLongOperationSessionConfig();

            return StartLongOperation(operation, sessionConfig);
        }


        private static StartOperationResult StartLongOperation(LongOperation operation, ILongOperationSessionConfig sessionConfig)
        {
            if (operation == null) throw new ArgumentNullException("operation");
            if (sessionConfig == null) throw new ArgumentNullException("sessionConfig");
            
            if (Logger.IsInfoEnabled()) Logger.Info(string.Format("StartNewLongOperation Operation {0}", operation));

            // Starts as not enqueued, so when validation is false the result has IsEnqueued false
            // and OperationStarted left unset.
            var result = new StartOperationResult
            {
                IsEnqueued = false
            };

            try
            {
                // Applied before validation, so the validator and persistence both see the
                // operation with its session settings already in place.
                sessionConfig.Apply(operation);
            }
            catch (Exception ex)
            {
                if (Logger.IsErrorEnabled()) Logger.Error("Setting up operation useraccount exception", ex);
                throw;
            }

            // BizObject verification and persistence
            try
            {
                if (Logger.IsDebugEnabled()) Logger.Debug("StartNewLongOperation requesting validation");

                if (ValidateManager.Current.IsLongOperationValid(operation))
                {
                    // LongOperation persistence
                    Repository.Current.Publish(ref operation);

                    // Publish has by now replaced operation with the instance the repository
                    // returned, so the status change and the result both use that persisted
                    // instance.
                    QueueManager.Current.Enqueue(ref operation);

                    result.IsEnqueued = true;
                    result.OperationStarted = operation;
                }

                if (Logger.IsInfoEnabled()) Logger.Info("StartNewLongOperation completed");
                return result;
            }
            catch (Exception ex)
            {
                if (Logger.IsErrorEnabled()) Logger.Error("StartLongOperation, validate and startup error", ex);
                throw;
            }
        }
    }
}
