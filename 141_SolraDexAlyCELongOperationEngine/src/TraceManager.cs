/*
 * Records and reads trace entries for long operations. WellKnownCodes lists the string codes
 * written at each stage of an operation's life. AddTraceData builds a LongOperationTraceData for
 * an operation's id and stores it through a fresh data-layer repository, and GetTraceData returns
 * the stored entries for an id. The executor writes STARTING_UP_LONG_OPERATION just before handing
 * an operation to its worker.
 */
using System.Collections.Generic;
using SolraDex.AlyCE.Dal.LongOperationEngine;
using SolraDex.AlyCE.Shared.Diagnostics;

namespace SolraDex.AlyCE.LongOperationEngine
{
    public class TraceManager
    {
        #region Private Constants and Variables
        private static readonly object Lock = new object();
        #endregion

        #region Well known Trace Codes
        /// <summary>
        /// Most stages have a code written when the step starts, one for success and one for an
        /// exception; each code's value equals its name.
        /// </summary>
        public static class WellKnownCodes
        {
            public const string CREATED_SESSION = "CREATED_SESSION";
            public const string PREPARING_BIZ = "PREPARING_BIZ";
            public const string BIZ_PREPARED_SUCCESSFUL = "BIZ_PREPARED_SUCCESSFUL";
            public const string BIZ_PREPARE_EXCEPTION = "BIZ_PREPARE_EXCEPTION";

            public const string CALLING_CUSTOM_INITIALIZE_SESSION = "CALLING_CUSTOM_INITIALIZE_SESSION";
            public const string CUSTOM_INITIALIZE_SESSION_EXCEPTION = "CUSTOM_INITIALIZE_SESSION_EXCEPTION";
            public const string CUSTOM_INITIALIZE_SESSION_COMPLETE = "CUSTOM_INITIALIZE_SESSION_COMPLETE";
            
            public const string CALLING_CUSTOM_ISLONGOPERATIONVALID = "CALLING_CUSTOM_ISLONGOPERATIONVALID";
            public const string LONGOPERATION_VALIDATED = "LONGOPERATION_VALIDATED";
            public const string LONGOPERATION_NOT_VALIDATED = "LONGOPERATION_NOT_VALIDATED";
            public const string CUSTOM_ISLONGOPERATIONVALID_EXCEPTION = "CUSTOM_ISLONGOPERATIONVALID_EXCEPTION";
            
            public const string CALLING_WORKSPACE_INITIALIZE = "CALLING_WORKSPACE_INITIALIZE";
            public const string CALLING_WORKSPACE_INITIALIZE_COMPLETE = "CALLING_WORKSPACE_INITIALIZE_COMPLETE";
            public static string CALLING_WORKSPACE_INITIALIZE_EXCEPTION = "CALLING_WORKSPACE_INITIALIZE_EXCEPTION";
            
            public static string STARTING_UP_LONG_OPERATION = "STARTING_UP_LONG_OPERATION";
            public const string CALLING_CUSTOM_EXECUTE = "CALLING_CUSTOM_EXECUTE";
            public const string CUSTOM_EXECUTE_COMPLETE = "CUSTOM_EXECUTE_COMPLETE";
            public const string CUSTOM_EXECUTE_EXCEPTION = "CUSTOM_EXECUTE_EXCEPTION";

            public const string CALLING_CUSTOM_OUTPUTISSUE = "CALLING_CUSTOM_OUTPUTISSUE";
            public const string CUSTOM_OUTPUTISSUE_COMPLETE = "CUSTOM_OUTPUTISSUE_COMPLETE";
            public const string CUSTOM_OUTPUTISSUE_EXCEPTION = "CUSTOM_OUTPUTISSUE_EXCEPTION";
            
            public const string CALLING_AUTOACQUIREOUTPUTS = "CALLING_AUTOACQUIREOUTPUTS";
            public const string AUTOACQUIREOUTPUTS_COMPLETE = "AUTOACQUIREOUTPUTS_COMPLETE";
            public const string AUTOACQUIREOUTPUTS_EXCEPTION = "AUTOACQUIREOUTPUTS_EXCEPTION";
            
            public const string CALLING_CUSTOM_CLEAN = "CALLING_CUSTOM_CLEAN";
            public const string CUSTOM_CLEAN_COMPLETE = "CUSTOM_CLEAN_COMPLETE";
            public const string CUSTOM_CLEAN_EXCEPTION = "CUSTOM_CLEAN_EXCEPTION";

            public const string CALLING_CUSTOM_CLOSELONGOPERATION = "CALLING_CUSTOM_CLOSELONGOPERATION";
            public const string CUSTOM_CLOSELONGOPERATION_COMPLETE = "CUSTOM_CLOSELONGOPERATION_COMPLETE";
            public const string CUSTOM_CLOSELONGOPERATION_EXCEPTION = "CUSTOM_CLOSELONGOPERATION_EXCEPTION";
            
            public const string LONG_OPERATION_COMPLETED = "LONG_OPERATION_COMPLETED";
            
            public const string DOWORK_START_EXCEPTION = "DOWORK_START_EXCEPTION";
        }
        #endregion

        #region Construction and Destruction
        private static TraceManager _current;

        /// <summary>
        /// Created lazily under Lock with a second null test, so two racing first callers do not
        /// each build an instance.
        /// </summary>
        public static TraceManager Current
        {
            get
            {
                if (_current == null)
                {
                    lock (Lock)
                    {
                        if (_current == null)
                        {
                            _current = new TraceManager();
                        }
                    }
                }

                return _current;
            }
        }

        private TraceManager()
        {
        }
        #endregion
        #region TraceData
        /// <summary>
        /// Only the operation's Id is used, and a null operation throws NullReferenceException when
        /// Id is read. The defaults record a non-error entry with no description, as
        /// ExecutorManager does for STARTING_UP_LONG_OPERATION.
        /// </summary>
        internal void AddTraceData(LongOperation operation, string traceCode, string userDescription = null, bool isError = false)
        {
            AddTraceData(operation.Id, traceCode, userDescription, isError);
        }

        /// <summary>
        /// Each entry is built with CreateNew and stored through its own repository instance, which
        /// is disposed when the using block ends.
        /// </summary>
        private static void AddTraceData(LongOperationId operationId, string traceCode, string userDescription, bool isError)
        {
            using (ILongOperationRepository repository = LongOperationsRepositoryFactory.Create())
            {
                var traceData = LongOperationTraceData.CreateNew(operationId, traceCode, userDescription, isError);
                repository.AddTraceData(traceData);
            }
        }

        public IList<LongOperationTraceData> GetTraceData(LongOperationId operationId)
        {
            using (ILongOperationRepository repository = LongOperationsRepositoryFactory.Create())
            {
                // Unlike AddTraceData, the data layer is queried with the inner OperationId value;
                // a null operationId throws NullReferenceException here, since the argument is not
                // checked.
                return repository.GetTraceData(operationId.OperationId);
            }
        }

        #endregion
    }
}
