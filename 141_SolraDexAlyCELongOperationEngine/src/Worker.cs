/*
 * Forms the base for workers that run one long operation in the background. Subclasses supply
 * RunWorkerAsync and IsBusy, call DoWork on their own thread and call OnWorkCompleted afterwards.
 * DoWork restores a server session for the executor, builds the biz, initializes the session and
 * validates. It then runs six stages in order: workspace initialize, execute, output issue,
 * automatic output acquisition, clean and close. Each stage records a running status through
 * StatusManager and trace codes through TraceManager. A stage that throws, or that leaves errors
 * in the session, ends the operation as Finished/Failure. The reservation flag set by Reserve is
 * cleared when DoWork exits.
 */
using System;
using SolraDex.AlyCE.Common.Authentication;
using SolraDex.AlyCE.Common.Exceptions;
using SolraDex.AlyCE.LongOperationEngine.Biz;
using SolraDex.AlyCE.LongOperationEngine.Exceptions;
using SolraDex.AlyCE.Messages;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.Shared.Diagnostics;

namespace SolraDex.AlyCE.LongOperationEngine
{
	public abstract class Worker
	{
		#region logger
		protected static readonly ILogManager Logger = FrameworkServices.Logger;
		#endregion
		
		#region public
		public abstract void RunWorkerAsync(LongOperation operation);
		public abstract bool IsBusy { get; }

		#endregion

		#region reserved
		/// <summary>
		/// Set by Reserve and cleared by ReleaseWorker. IsAvailable requires it to be false as well
		/// as the worker to be idle, so a reserved but idle worker reports as unavailable.
		/// </summary>
		private bool _reserved;

		public bool IsReserved
		{
			get { return _reserved; }
		}
		#endregion

		public bool IsAvailable
		{
			get { return !IsReserved && !IsBusy; }
		}
		
		#region protected

		/// <summary>
		/// Preparation helpers throw, and the catch below handles them again, tracing
		/// DOWORK_START_EXCEPTION, forcing Finished/Failure a second time and rethrowing as
		/// BizExecuteException. Stage failures instead return quietly. The finally block releases
		/// the reservation on every path out.
		/// </summary>
		protected virtual void DoWork(LongOperation workPayLoad)
		{
			if (Logger.IsInfoEnabled())
			{
				Logger.Info("DoWork for long operation");
			}
			StatusManager statusManager = StatusManager.Current;
			TraceManager traceManager = TraceManager.Current;
			try
			{
				// workPayLoad is longOperation from repository
				CreateCurrentSession(ref workPayLoad);

				if (Logger.IsDebugEnabled())
				{
					Logger.Debug("DoWork preparing biz");
				}
				// PrepareBiz either returns a non-null biz or throws, so the stages below never
				// see a null biz.
				var executingBiz = PrepareBiz(ref workPayLoad);

				if (Logger.IsDebugEnabled())
				{
					Logger.Debug("DoWork initializing session");
				}
				CallInitializeSession(ref workPayLoad, executingBiz);

				if (Logger.IsDebugEnabled())
				{
					Logger.Debug("DoWork CallIsLongOperationValid");
				}
				// Failed validation is a normal outcome rather than an exception: the status is
				// forced to Finished/Failure and the method returns, with the reservation still
				// released by the finally block.
				if (!CallIsLongOperationValid(ref workPayLoad, executingBiz))
				{
					statusManager.SetStatus(ref workPayLoad, 
												ExecutingStatus.Finished,
												OperationResult.Failure,
												true, 
												null);
					return;
				}

				#region DoWork stages

				// Read after CreateCurrentSession has set up the session. Every stage checks this
				// same session for errors.
				var importSession = ServerSession.Current;

				#region CallWorkspaceInitialize
				try
				{
					// The short SetStatus overload only advances the status, so each stage's
					// running status is written only if it compares greater than the current one.
					statusManager.SetStatus(ref workPayLoad, ExecutingStatus.Running_Initializing);
					traceManager.AddTraceData(workPayLoad, "CALLING_WORKSPACE_INITIALIZE");
					if (Logger.IsDebugEnabled())
					{
						Logger.Debug("WorkspaceInitialize calling WorkspaceInitialize");
					}
					executingBiz.InternalWorkingFolderInitialize();
					// Errors left in the session count as a failure even when the stage returned
					// normally. Throwing here sends them through the same catch as an exception
					// from the stage.
					if (importSession.ContainsErrors)
					{
						//produco una received da mandare in output (producendo anche un tracking)
						throw new LongOperationErrorException(importSession.MessageBag.TakeErrors());
					}
					if (Logger.IsDebugEnabled())
					{
						Logger.Debug("WorkspaceInitialize WorkspaceInitialize complete");
					}
					traceManager.AddTraceData(workPayLoad, "CALLING_WORKSPACE_INITIALIZE_COMPLETE");
				}
				catch (Exception ex)
				{
					if (Logger.IsErrorEnabled())
					{
						Logger.Error("WorkspaceInitialize WorkspaceInitialize exception", ex);
					}
					traceManager.AddTraceData(workPayLoad, TraceManager.WellKnownCodes.CALLING_WORKSPACE_INITIALIZE_EXCEPTION, ex.ToString(), true);
					statusManager.SetStatus(ref workPayLoad,
												ExecutingStatus.Finished,
												OperationResult.Failure,
												true, ex);
					return;
				}
				#endregion

				#region CallInternalExecute
				try
				{
					statusManager.SetStatus(ref workPayLoad, ExecutingStatus.Running_CustomExecute);
					traceManager.AddTraceData(workPayLoad, "CALLING_CUSTOM_EXECUTE");
					if (Logger.IsDebugEnabled())
					{
						Logger.Debug("DoWork calling InternalExecute");
					}
					executingBiz.InternalExecute();
					if (importSession.ContainsErrors)
					{
						//produco una received da mandare in output (producendo anche un tracking)
						throw new LongOperationErrorException(importSession.MessageBag.TakeErrors());
					}
					if (Logger.IsDebugEnabled())
					{
						Logger.Debug("DoWork InternalExecute complete");
					}
					traceManager.AddTraceData(workPayLoad, "CUSTOM_EXECUTE_COMPLETE");
				}
				catch (Exception ex)
				{
					if (Logger.IsErrorEnabled())
					{
						Logger.Error("DoWork InternalExecute exception", ex);
					}
					traceManager.AddTraceData(workPayLoad, "CUSTOM_EXECUTE_EXCEPTION", ex.ToString(), true);
                    statusManager.SetStatus(ref workPayLoad,
                                                ExecutingStatus.Finished,
                                                OperationResult.Failure,
                                                true, ex);
					return;
				}
				#endregion

				#region CallInternalOutputIssue
				try
				{
					statusManager.SetStatus(ref workPayLoad, ExecutingStatus.Running_CustomOutputIssue);
					traceManager.AddTraceData(workPayLoad, "CALLING_CUSTOM_OUTPUTISSUE");
					if (Logger.IsDebugEnabled())
					{
						Logger.Debug("DoWork calling InternalOutputIssue");
					}
					executingBiz.InternalOutputIssue();
					if (importSession.ContainsErrors)
					{
						//produco una received da mandare in output (producendo anche un tracking)
						throw new LongOperationErrorException(importSession.MessageBag.TakeErrors());
					}
					if (Logger.IsDebugEnabled())
					{
						Logger.Debug("DoWork InternalOutputIssue complete");
					}
					traceManager.AddTraceData(workPayLoad, "CUSTOM_OUTPUTISSUE_COMPLETE");
				}
				catch (Exception ex)
				{
					if (Logger.IsErrorEnabled())
					{
						Logger.Error("DoWork InternalOutputIssue exception", ex);
					}
					traceManager.AddTraceData(workPayLoad, "CUSTOM_OUTPUTISSUE_EXCEPTION", ex.ToString(), true);
                    statusManager.SetStatus(ref workPayLoad,
                                                ExecutingStatus.Finished,
                                                OperationResult.Failure,
                                                true, ex);
					return;
				}
				#endregion

				#region CallAutoAcquireOutputs
				try
				{
					statusManager.SetStatus(ref workPayLoad, ExecutingStatus.Running_AutoAcquireOutputs);
					traceManager.AddTraceData(workPayLoad, "CALLING_AUTOACQUIREOUTPUTS");
					if (Logger.IsDebugEnabled())
					{
						Logger.Debug("DoWork calling AutoAcquireOutputs");
					}
					// This stage is run by OutputManager with the operation by ref, not by the
					// biz.
					OutputManager.Current.AutoAcquireOutputs(ref workPayLoad);
					if (importSession.ContainsErrors)
					{
						//produco una received da mandare in output (producendo anche un tracking)
						throw new LongOperationErrorException(importSession.MessageBag.TakeErrors());
					}
					if (Logger.IsDebugEnabled())
					{
						Logger.Debug("DoWork AutoAcquireOutputs complete");
					}
					traceManager.AddTraceData(workPayLoad, "AUTOACQUIREOUTPUTS_COMPLETE");
				}
				catch (Exception ex)
				{
					if (Logger.IsErrorEnabled())
					{
						Logger.Error("DoWork AutoAcquireOutputs exception", ex);
					}
					traceManager.AddTraceData(workPayLoad, "AUTOACQUIREOUTPUTS_EXCEPTION", ex.ToString(), true);
					statusManager.SetStatus(ref workPayLoad,
												ExecutingStatus.Finished,
												OperationResult.Failure,
												true, ex);
					return;
				}
				#endregion

				#region CallInternalClean
				try
				{
					statusManager.SetStatus(ref workPayLoad, ExecutingStatus.Running_CustomClean);
					traceManager.AddTraceData(workPayLoad, "CALLING_CUSTOM_CLEAN");
					if (Logger.IsDebugEnabled())
					{
						Logger.Debug("DoWork  calling InternalClean");
					}
					executingBiz.InternalClean();
					if (importSession.ContainsErrors)
					{
						//produco una received da mandare in output (producendo anche un tracking)
						throw new LongOperationErrorException(importSession.MessageBag.TakeErrors());
					}
					if (Logger.IsDebugEnabled())
					{
						Logger.Debug("DoWork InternalClean complete");
					}
					traceManager.AddTraceData(workPayLoad, "CUSTOM_CLEAN_COMPLETE");
				}
				catch (Exception ex)
				{
					if (Logger.IsErrorEnabled())
					{
						Logger.Error("DoWork InternalClean exception", ex);
					}
					traceManager.AddTraceData(workPayLoad, "CUSTOM_CLEAN_EXCEPTION", ex.ToString(), true);
					statusManager.SetStatus(ref workPayLoad,
												ExecutingStatus.Finished,
												OperationResult.Failure,
												true, ex);
					return;
				}
				#endregion

				#region CallCloseLongOperation
				try
				{
					statusManager.SetStatus(ref workPayLoad, ExecutingStatus.Running_CustomCloseLongOperation);
					traceManager.AddTraceData(workPayLoad, "CALLING_CUSTOM_CLOSELONGOPERATION");
					if (Logger.IsDebugEnabled())
					{
						Logger.Debug("DoWork  calling InternalCloseLongOperation");
					}
					executingBiz.InternalCloseLongOperation();
					if (importSession.ContainsErrors)
					{
						//produco una received da mandare in output (producendo anche un tracking)
						throw new LongOperationErrorException(importSession.MessageBag.TakeErrors());
					}
					if (Logger.IsDebugEnabled())
					{
						Logger.Debug("DoWork InternalCloseLongOperation complete");
					}
					traceManager.AddTraceData(workPayLoad, "CUSTOM_CLOSELONGOPERATION_COMPLETE");
				}
				catch (Exception ex)
				{
					if (Logger.IsErrorEnabled())
					{
						Logger.Error("DoWork InternalCloseLongOperation exception", ex);
					}
					traceManager.AddTraceData(workPayLoad, "CUSTOM_CLOSELONGOPERATION_EXCEPTION", ex.ToString(), true);
                    statusManager.SetStatus(ref workPayLoad, ExecutingStatus.Finished, OperationResult.Failure, true, ex);
					return;
				}
				#endregion
				//produco una received da mandare in output (producendo anche un tracking)
				if (importSession.ContainsErrors)
					throw new LongOperationErrorException(importSession.MessageBag.TakeErrors());

				if (Logger.IsDebugEnabled())
				{
					Logger.Debug("DoWork LONG_OPERATION_COMPLETED complete");
				}
				traceManager.AddTraceData(workPayLoad, "LONG_OPERATION_COMPLETED");

				// With no errors, the result depends only on whether warnings remain in the bag:
				// warnings give WarningsSuccess and none give Success. Both are forced with
				// overwrite.
				if (importSession.MessageBag.ContainsWarnings)
				{
                    statusManager.SetStatus(ref workPayLoad, ExecutingStatus.Finished, OperationResult.WarningsSuccess, true, null);
				}
				else
				{
                    statusManager.SetStatus(ref workPayLoad, ExecutingStatus.Finished, OperationResult.Success, true, null);
				}
				#endregion
			}
			catch (Exception ex)
			{
				if (Logger.IsErrorEnabled())
				{
					Logger.Error("DoWork start exception exception", ex);
				}
				traceManager.AddTraceData(workPayLoad, "DOWORK_START_EXCEPTION", ex.ToString(), true);
                statusManager.SetStatus(ref workPayLoad,
                                           ExecutingStatus.Finished,
                                           OperationResult.Failure,
                                           true, ex);
				// Every failure that reaches here is rethrown as BizExecuteException wrapping the
				// cause, often one of the helpers' own exception types.
				throw new BizExecuteException(ex);
			}
			finally
			{
				// Runs after early returns too, so no path out of DoWork leaves the worker
				// reserved.
				ReleaseWorker();
			}
		}

		/// <summary>
		/// Returns false without throwing when validation finds errors. An exception during
		/// validation is traced, releases the worker, forces Finished/Failure and becomes
		/// BizValidateException.
		/// </summary>
		private bool CallIsLongOperationValid(ref LongOperation workPayLoad, ILongOperationBiz executingBiz)
		{
			var res = false;
			var traceManager = TraceManager.Current;
			try
			{
				traceManager.AddTraceData(workPayLoad, "CALLING_CUSTOM_ISLONGOPERATIONVALID");
				res = ValidateManager.Current.IsLongOperationValid(executingBiz);
				if (res)
					traceManager.AddTraceData(workPayLoad, "LONGOPERATION_VALIDATED");
				else
					traceManager.AddTraceData(workPayLoad, "LONGOPERATION_NOT_VALIDATED");
			}
			catch (Exception ex)
			{
				if (Logger.IsErrorEnabled())
				{
					Logger.Error("CallIsLongOperationValid exception", ex);
				}
				traceManager.AddTraceData(workPayLoad, "CUSTOM_ISLONGOPERATIONVALID_EXCEPTION", ex.ToString(), true);
                ReleaseWorker();
                StatusManager.Current.SetStatus(ref workPayLoad, ExecutingStatus.Finished, OperationResult.Failure, true, ex);
				throw new BizValidateException(ex);
			}
			return res;
		}

		/// <summary>
		/// Like the other preparation helpers, a failure here releases the worker and records
		/// Finished/Failure before throwing, here as InitializeSessionException.
		/// </summary>
		private void CallInitializeSession(ref LongOperation workPayLoad, ILongOperationBiz executingBiz)
		{
			var traceManager = TraceManager.Current;
			try
			{
				traceManager.AddTraceData(workPayLoad, "CALLING_CUSTOM_INITIALIZE_SESSION");
				executingBiz.InternalInitializeSession();
				traceManager.AddTraceData(workPayLoad, "CUSTOM_INITIALIZE_SESSION_COMPLETE");
			}
			catch (Exception ex)
			{
				if (Logger.IsErrorEnabled())
				{
					Logger.Error("CallInitializeSession exception", ex);
				}
				traceManager.AddTraceData(workPayLoad, "CUSTOM_INITIALIZE_SESSION_EXCEPTION", ex.ToString(), true);
                ReleaseWorker();
                StatusManager.Current.SetStatus(ref workPayLoad, ExecutingStatus.Finished, OperationResult.Failure, true, ex);
				throw new InitializeSessionException(ex);
			}
		}

		/// <summary>
		/// Turns a null biz from the factory into an exception. Either way, a failure releases the
		/// worker, forces Finished/Failure and throws BizSetupException.
		/// </summary>
		private ILongOperationBiz PrepareBiz(ref LongOperation workPayLoad)
		{
			var traceManager = TraceManager.Current;
			try
			{
				traceManager.AddTraceData(workPayLoad, "PREPARING_BIZ");
				ILongOperationBizFactory factory = new LongOperationBizFactory();
				var preparedBiz = factory.Create(workPayLoad);
				if (preparedBiz != null)
				{
					traceManager.AddTraceData(workPayLoad, "BIZ_PREPARED_SUCCESSFUL");
					return preparedBiz;
				}
				throw new Exception(string.Format("Unable to prepare biz for LongOperationId : {0}",
					workPayLoad.Id.OperationId));
			}
			catch(Exception ex)
			{
				if (Logger.IsErrorEnabled())
				{
					Logger.Error("Create exception", ex);
				}

				traceManager.AddTraceData(workPayLoad, "BIZ_PREPARE_EXCEPTION", ex.ToString(), true);
                ReleaseWorker();
                StatusManager.Current.SetStatus(ref workPayLoad, ExecutingStatus.Finished, OperationResult.Failure, true, ex);
				throw new BizSetupException(ex);
			}
		}
		
		/// <summary>
		/// Creates the current session from the work pay load.
		/// </summary>
		/// <param name="workPayLoad">The initialized long operation (warn: this will be absorbed by the internal call)</param>
		private void CreateCurrentSession(ref LongOperation workPayLoad)
		{
			// This check sits outside the try, so a null payload is not wrapped in
			// InternalCreateSessionException.
			if (workPayLoad == null)
			{
				throw new ArgumentNullException("workPayLoad");
			}
			try
			{
				// Both the executor account and the user configuration are required. A missing
				// one, or a null session from the provider, becomes an exception handled by the
				// catch below.
				var userAccount = workPayLoad.ExecutorUserAccount;
				if (userAccount == null)
				{
					throw new Exception(string.Format("ExecutorUserAccount is empty, unable to create current session. LongOperationId: {0}",
						workPayLoad.Id.OperationId));
				}

				IUserConfiguration userConfiguration = workPayLoad.ExecutorUserConfig;
				if (userConfiguration == null)
				{
					throw new Exception(string.Format("ExecutorUserConfig is empty, unable to create current session. LongOperationId: {0}",
						workPayLoad.Id.OperationId));
				}

				//"restore" the server session from a serialized serverCtx
				if (SessionProviderManager.Current.CreateSession(userAccount, userConfiguration) != null)
				{
					TraceManager.Current.AddTraceData(workPayLoad, "CREATED_SESSION");
				}
				else
				{
					throw new Exception(string.Format("Unable to create session from serialized session info for LongOperationId : {0}",
						workPayLoad.Id.OperationId));
				}
				// TreatAllWarningsAsError being false is only logged here and does not stop the
				// run.
				if (!workPayLoad.TreatAllWarningsAsError && Logger.IsWarnEnabled())
				{
					Logger.Warn("workPayLoad.TreatAllWarningsAsError = False");
				}
			}
			catch (Exception ex)
			{
				if (Logger.IsErrorEnabled())
				{
					Logger.Error("CreateCurrentSession exception", ex);
				}
                ReleaseWorker();
                StatusManager.Current.SetStatus(ref workPayLoad, 
                                                    ExecutingStatus.Finished, 
                                                    OperationResult.Failure, 
                                                    true, ex);
				throw new InternalCreateSessionException(ex);
			}
		}

		/// <summary>
		/// Clears the reservation and tells the coordinator that this worker has finished.
		/// Subclasses call it once DoWork has returned or thrown.
		/// </summary>
		protected virtual void OnWorkCompleted()
		{
			ReleaseWorker();
			CoordinatorManager.Current.SignalWorkCompleted();
		}
		#endregion

		#region internal

		internal void Reserve()
		{
			_reserved = true;
		}

		internal void ReleaseWorker()
		{
			_reserved = false;
		}
		#endregion
	}
}
